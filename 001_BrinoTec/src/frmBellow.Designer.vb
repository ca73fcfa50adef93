Partial Class frmBellow
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents SF As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtQuantity As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtItem As System.Windows.Forms.TextBox
    Friend WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents txtWeight As System.Windows.Forms.TextBox
    Friend WithEvents lblWeight As System.Windows.Forms.Label
    Friend WithEvents txtProductDesc As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtMedia As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTemperature As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtWorkingPressure As System.Windows.Forms.TextBox
    Friend WithEvents txtLateral As System.Windows.Forms.TextBox
    Friend WithEvents txtAxialExtension As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbPipeSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTotalLength As System.Windows.Forms.TextBox
    Friend WithEvents chkCalcVisible As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCompression As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtBellowID As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtBellowOD As System.Windows.Forms.TextBox
    Friend WithEvents txtConvolutions As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtBFL As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtPitch As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtMaterialThickness As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomNotes As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents imgWorkingPressure As System.Windows.Forms.PictureBox
    Friend WithEvents imgPipeSize As System.Windows.Forms.PictureBox
    Friend WithEvents imgCompression As System.Windows.Forms.PictureBox
    Friend WithEvents lblValidation As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents optMatCS As System.Windows.Forms.RadioButton
    Friend WithEvents optMat304SS As System.Windows.Forms.RadioButton
    Friend WithEvents optMat316SS As System.Windows.Forms.RadioButton
    Friend WithEvents txtMatOTHER As System.Windows.Forms.TextBox
    Friend WithEvents optOTHER0 As System.Windows.Forms.RadioButton
    Friend WithEvents txtFitOther As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents optMatOTHER As System.Windows.Forms.RadioButton
    Friend WithEvents txtBelOTHER As System.Windows.Forms.TextBox
    Friend WithEvents txtGap1 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtGap2 As System.Windows.Forms.TextBox
    Friend WithEvents chkEqualGaps As System.Windows.Forms.CheckBox
    Friend WithEvents chkOPT_LUGS As System.Windows.Forms.CheckBox
    Friend WithEvents optBelOTHER As System.Windows.Forms.CheckBox
End Class
