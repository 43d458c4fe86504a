''' <summary>
''' Pairs one TextMessage.CellCarrier value with a display label for that carrier. The constructor
''' stores the enum value and picks the label in a single Select Case, with one branch for each
''' listed member. ProviderID hands the value back as an Integer, and Description returns the label.
''' Both properties are read-only and nothing reassigns the fields after construction, so each
''' object is fixed once built.
''' </summary>
Public Class CellProvider
    ''' <summary>
    ''' Starts as "" so that a carrier with no matching Case leaves Description empty rather than
    ''' Nothing. CellProviderManager builds one provider for each Integer from 0 through 48, and any
    ''' of those values that no branch matches gets this empty label.
    ''' </summary>
    Private _Description As String = ""
    ''' <summary>
    ''' Stays typed as the enum so the Select Case can match members by name, and only ProviderID
    ''' exposes it as a number.
    ''' </summary>
    Private _ProviderID As TextMessage.CellCarrier
    Public Sub New(ByVal Carrier As TextMessage.CellCarrier)
        _ProviderID = Carrier
        ' Each Case matches an enum member, not a position, so reordering these branches changes
        ' nothing. An enum member without its own branch here keeps the empty label.
        Select Case Carrier
            Case TextMessage.CellCarrier.ACSAlaska
                _Description = "ACS Alaska"
            Case TextMessage.CellCarrier.Alltel
                _Description = "Alllel Wireless"
            Case TextMessage.CellCarrier.ATT
                _Description = "AT&T"
            Case TextMessage.CellCarrier.BellMobility
                _Description = "Bell Mobility"
            Case TextMessage.CellCarrier.BellSouth
                _Description = "Bell South"
            Case TextMessage.CellCarrier.BlueCell
                _Description = "Blue Cell"
            Case TextMessage.CellCarrier.Cell1SE
                _Description = "Cell 1 SE"
            Case TextMessage.CellCarrier.Cell1USA
                _Description = "Cell 1 USA"
            Case TextMessage.CellCarrier.CelloneSF
                _Description = "Cell One SF"
            Case TextMessage.CellCarrier.Centurytel
                _Description = "Centurytel"
            Case TextMessage.CellCarrier.Clearnet
                _Description = "Clearnet"
            Case TextMessage.CellCarrier.CWJamaica
                _Description = "CW Jamaica"
            Case TextMessage.CellCarrier.Dobson
                _Description = "Dobson"
            Case TextMessage.CellCarrier.EdgeWireless
                _Description = "Edge Wireless"
            Case TextMessage.CellCarrier.HickoryTech
                _Description = "Hickorytech"
            Case TextMessage.CellCarrier.HoustonCellular
                _Description = "Houston Cellular"
            Case TextMessage.CellCarrier.Mactel
                _Description = "Mactel"
            ' Several enum members map to labels for the same carrier and differ only in the text
            ' in parentheses. Description is therefore not unique, and code that must tell entries
            ' apart should key on ProviderID.
            Case TextMessage.CellCarrier.MobileMyCingularCom
                _Description = "Cingular (mobile.mycingular.com)"
            Case TextMessage.CellCarrier.MobileMyCingularNet
                _Description = "Cingular (mobile.mycingular.net)"
            Case TextMessage.CellCarrier.MyCellular
                _Description = "My Cellular"
            Case TextMessage.CellCarrier.MyCingularCom
                _Description = "Cingular (mycingular.com)"
            Case TextMessage.CellCarrier.MyCingularNet
                _Description = "Cingular (mycingular.net)"
            Case TextMessage.CellCarrier.MyCingularTextMessageCom
                _Description = "Cingular (mycingular.textmsg.com)"
            Case TextMessage.CellCarrier.MyVZW
                _Description = "Verizon Wireless (msg.myvsw.com)"
            Case TextMessage.CellCarrier.ondefor
                _Description = "ondefor"
            Case TextMessage.CellCarrier.PioneerenidCellular
                _Description = "Pioneerenid Cellular"
            Case TextMessage.CellCarrier.PSCel
                _Description = "PCSCel"
            Case TextMessage.CellCarrier.QWest
                _Description = "QWest"
            Case TextMessage.CellCarrier.QWestMP
                _Description = "QWest MP"
            Case TextMessage.CellCarrier.RogersPCS
                _Description = "Rogers PCS"
            Case TextMessage.CellCarrier.SBCEmail
                _Description = "SBC"
            Case TextMessage.CellCarrier.SpeedMemo
                _Description = "Speed Memo"
            Case TextMessage.CellCarrier.SprintPCS
                _Description = "Sprint PCS"
            Case TextMessage.CellCarrier.Suncom1
                _Description = "Suncom1"
            Case TextMessage.CellCarrier.SunGram
                _Description = "Sungram"
            Case TextMessage.CellCarrier.SureWest
                _Description = "SureWest"
            Case TextMessage.CellCarrier.TelemigCelular
                _Description = "iTelemigCelular"
            Case TextMessage.CellCarrier.TeleTexto
                _Description = "TeleTexto"
            Case TextMessage.CellCarrier.Telus
                _Description = "Telus (msg.telus.com)"
            Case TextMessage.CellCarrier.TextTelus
                _Description = "Telus (text.telus.com)"
            Case TextMessage.CellCarrier.Timnet
                _Description = "Timnet"
            Case TextMessage.CellCarrier.tmomail
                _Description = "T-Mobile"
            Case TextMessage.CellCarrier.tsttMobile
                _Description = "TSTTMobile"
            Case TextMessage.CellCarrier.TypeTalkRuralCellular
                _Description = "Rural Cellular"
            Case TextMessage.CellCarrier.UnistarUnifon
                _Description = "Unistar Unifon"
            Case TextMessage.CellCarrier.USCCTestMsg
                _Description = "USCC Text Message"
            Case TextMessage.CellCarrier.VoiceStream
                _Description = "VoiceStream"
            Case TextMessage.CellCarrier.Verizon
                _Description = "Verizon Wireless (vtext.com)"
            Case TextMessage.CellCarrier.VZPacifica
                _Description = "VZ Pacifica"
        End Select
    End Sub
    ''' <summary>
    ''' Never returns Nothing: the result is either a label set in the constructor or the initial
    ''' "".
    ''' </summary>
    Public ReadOnly Property Description() As String
        Get
            Return _Description
        End Get
    End Property
    ''' <summary>
    ''' Returns the enum's underlying Integer, so an entry that CellProviderManager built from a
    ''' number i reports i here.
    ''' </summary>
    Public ReadOnly Property ProviderID() As Integer
        Get
            Return _ProviderID
        End Get
    End Property
End Class
