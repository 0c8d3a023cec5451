Partial Module GlobalMod
    'These global variables are stored in PubVariables.vb

    Public VecOrPlotForm As CPVecOrPlot 'pointer to the Vector Plot form
    Public FlaggedPtsForm As FlaggedPoints 'pointer to the Flag points form
    Public PathsRelFCoeffForm As PathsRelFCoeff 'pointer to the relative F coefficient form
    Public PathsFromFCoeffForm As PathsFromFCoeff 'pointer to the from paths F coefficient form
    Public FindAxChokeSpacingForm As FindAxChokeSpacing 'pointer to the positioned chokes form
    Public StartForm As StartForm 'pointer to the splash screen form
    Public StopForm As StopForm 'pointer to the splash screen form
End Module
