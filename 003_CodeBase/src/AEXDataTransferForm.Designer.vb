Partial Friend Class AEXDataTransferForm
    Inherits System.Windows.Forms.Form

    Public WithEvents FRM_PumpDatasheetExportData As System.Windows.Forms.Panel
    Public WithEvents TAB_Export As RENVEVIATabPage
    Public WithEvents TAB_AEXPumpData As RENVEVIATab
    Public WithEvents BTN_ImportPumpData As System.Windows.Forms.Button
    Public WithEvents CMB_SelectPump As AFTComboBox
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents LBL_PumpDatasheetFile As System.Windows.Forms.Label
    Public WithEvents LBL_PumpDatasheetFilename As System.Windows.Forms.Label
    Public WithEvents LBL_BasisPumpFromModel As System.Windows.Forms.Label
End Class
