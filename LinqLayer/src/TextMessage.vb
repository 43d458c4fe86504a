''' <summary>Text messages sent to a cell phone through its carrier's e-mail gateway.</summary>
Public Class TextMessage
    ''' <summary>The carriers, numbered from 0 in the order CellProvider lists them.</summary>
    Public Enum CellCarrier
        ACSAlaska
        Alltel
        ATT
        BellMobility
        BellSouth
        BlueCell
        Cell1SE
        Cell1USA
        CelloneSF
        Centurytel
        Clearnet
        CWJamaica
        Dobson
        EdgeWireless
        HickoryTech
        HoustonCellular
        Mactel
        MobileMyCingularCom
        MobileMyCingularNet
        MyCellular
        MyCingularCom
        MyCingularNet
        MyCingularTextMessageCom
        MyVZW
        ondefor
        PioneerenidCellular
        PSCel
        QWest
        QWestMP
        RogersPCS
        SBCEmail
        SpeedMemo
        SprintPCS
        Suncom1
        SunGram
        SureWest
        TelemigCelular
        TeleTexto
        Telus
        TextTelus
        Timnet
        tmomail
        tsttMobile
        TypeTalkRuralCellular
        UnistarUnifon
        USCCTestMsg
        VoiceStream
        Verizon
        VZPacifica
    End Enum
End Class
