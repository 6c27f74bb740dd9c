''' <summary>
''' Holds one open-file dialog that any code in the project can share.
''' </summary>
Module GlobalVariables
    Public OFD As New Microsoft.Win32.OpenFileDialog
End Module
