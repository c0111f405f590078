''' <summary>
''' Vertical ids as Webinstaller.ini [VERTICAL] and the customer record give them.
''' </summary>
Public Enum VerticalIDs
    Drug_Chemist = 1
End Enum
