''' <summary>The kind of Outlook item an OLMappings row maps (its ItemType).</summary>
Public Enum olMappingsItemType
    enContactItem = 1
End Enum
