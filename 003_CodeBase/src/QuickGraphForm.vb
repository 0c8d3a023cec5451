''' <summary>
''' Shows one graph with eight lines of text above it (fluid name, fit type, formula and its
''' constants), e.g. a custom fluid's curve fit from the fluid database editor. The caller fills
''' LBL_Text_0 to LBL_Text_7 and GRA_Curve, then shows it.
''' </summary>
Friend Class QuickGraphForm
End Class
