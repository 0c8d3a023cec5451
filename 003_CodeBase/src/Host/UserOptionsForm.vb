''' <summary>
''' Stand-in for the pipe-network program's user options window (host program), which holds the NFPA
''' options page (OptionsInterfaceNFPA); the page enables controls through it.
''' </summary>
Friend Class UserOptionsForm
    Inherits Form
End Class
