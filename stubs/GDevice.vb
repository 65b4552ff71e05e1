' Stand-in for the host program's GDevice library: not the host's code. It holds only the device
' values the plug-in names (shared/host-api.md §1.6).
Namespace GDevice.GDeclaration
    Public Enum EChipType
        Keycard = 1
        Barcode = 2
    End Enum

    ''' <summary>
    ''' Printer types; 255 stands for any printer.
    ''' </summary>
    Public Enum EPrinterType
        TCO460_FR_1EL = 1
        TCO460_Post_2EL
        TCOX70_1EL
        TDTV3_FR
    End Enum

    Public Enum EFieldWritingDirection
        EFLeftToRight
        EFBottomToTop
        EFTopToBottom
        EFRightToLeft
    End Enum
End Namespace
