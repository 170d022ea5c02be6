<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TabBlogCalendar
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose afin de nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ImageUtilList As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UcLibColorHF_TC As LMWebCreatorKernelRes11.UCLibColorCombo
    Friend WithEvents UcLibColorHF_BKC As LMWebCreatorKernelRes11.UCLibColorCombo
    Friend WithEvents LmShadowLine6 As LMUtilRes11.LMShadowLine
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents UcLibColorC_TC As LMWebCreatorKernelRes11.UCLibColorCombo
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents UcLibColorC_BKC As LMWebCreatorKernelRes11.UCLibColorCombo
    Friend WithEvents LmShadowLine1 As LMUtilRes11.LMShadowLine
    Friend WithEvents ComboBlog As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TabBlogCalendar))
        Me.ComboBlog = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UcLibColorC_TC = New LMWebCreatorKernelRes11.UCLibColorCombo()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.UcLibColorC_BKC = New LMWebCreatorKernelRes11.UCLibColorCombo()
        Me.LmShadowLine1 = New LMUtilRes11.LMShadowLine()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UcLibColorHF_TC = New LMWebCreatorKernelRes11.UCLibColorCombo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UcLibColorHF_BKC = New LMWebCreatorKernelRes11.UCLibColorCombo()
        Me.LmShadowLine6 = New LMUtilRes11.LMShadowLine()
        Me.ImageUtilList = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'ComboBlog
        '
        Me.ComboBlog.AccessibleDescription = Nothing
        Me.ComboBlog.AccessibleName = Nothing
        resources.ApplyResources(Me.ComboBlog, "ComboBlog")
        Me.ComboBlog.BackgroundImage = Nothing
        Me.ComboBlog.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBlog.Font = Nothing
        Me.ComboBlog.Name = "ComboBlog"
        '
        'Label7
        '
        Me.Label7.AccessibleDescription = Nothing
        Me.Label7.AccessibleName = Nothing
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Font = Nothing
        Me.Label7.Name = "Label7"
        '
        'Label4
        '
        Me.Label4.AccessibleDescription = Nothing
        Me.Label4.AccessibleName = Nothing
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Font = Nothing
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        Me.Label5.AccessibleDescription = Nothing
        Me.Label5.AccessibleName = Nothing
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Font = Nothing
        Me.Label5.Name = "Label5"
        '
        'UcLibColorC_TC
        '
        Me.UcLibColorC_TC.AccessibleDescription = Nothing
        Me.UcLibColorC_TC.AccessibleName = Nothing
        resources.ApplyResources(Me.UcLibColorC_TC, "UcLibColorC_TC")
        Me.UcLibColorC_TC.BackgroundImage = Nothing
        Me.UcLibColorC_TC.CheckBoxTrans = False
        Me.UcLibColorC_TC.ComboOffsetX = 70
        Me.UcLibColorC_TC.Couleur = "GlobalColor1"
        Me.UcLibColorC_TC.HideTrans = True
        Me.UcLibColorC_TC.LabelOffsetX = 0
        Me.UcLibColorC_TC.MaximumSize = New System.Drawing.Size(1000, 22)
        Me.UcLibColorC_TC.MinimumSize = New System.Drawing.Size(20, 22)
        Me.UcLibColorC_TC.Name = "UcLibColorC_TC"
        '
        'Label6
        '
        Me.Label6.AccessibleDescription = Nothing
        Me.Label6.AccessibleName = Nothing
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Font = Nothing
        Me.Label6.Name = "Label6"
        '
        'UcLibColorC_BKC
        '
        Me.UcLibColorC_BKC.AccessibleDescription = Nothing
        Me.UcLibColorC_BKC.AccessibleName = Nothing
        resources.ApplyResources(Me.UcLibColorC_BKC, "UcLibColorC_BKC")
        Me.UcLibColorC_BKC.BackgroundImage = Nothing
        Me.UcLibColorC_BKC.CheckBoxTrans = True
        Me.UcLibColorC_BKC.ComboOffsetX = 70
        Me.UcLibColorC_BKC.Couleur = "GlobalColor1"
        Me.UcLibColorC_BKC.HideTrans = True
        Me.UcLibColorC_BKC.LabelOffsetX = 0
        Me.UcLibColorC_BKC.MaximumSize = New System.Drawing.Size(1000, 22)
        Me.UcLibColorC_BKC.MinimumSize = New System.Drawing.Size(20, 22)
        Me.UcLibColorC_BKC.Name = "UcLibColorC_BKC"
        Me.UcLibColorC_BKC.NoPalette = False
        '
        'LmShadowLine1
        '
        Me.LmShadowLine1.AccessibleDescription = Nothing
        Me.LmShadowLine1.AccessibleName = Nothing
        resources.ApplyResources(Me.LmShadowLine1, "LmShadowLine1")
        Me.LmShadowLine1.BackgroundImage = Nothing
        Me.LmShadowLine1.Font = Nothing
        Me.LmShadowLine1.Name = "LmShadowLine1"
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Font = Nothing
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Font = Nothing
        Me.Label2.Name = "Label2"
        '
        'UcLibColorHF_TC
        '
        Me.UcLibColorHF_TC.AccessibleDescription = Nothing
        Me.UcLibColorHF_TC.AccessibleName = Nothing
        resources.ApplyResources(Me.UcLibColorHF_TC, "UcLibColorHF_TC")
        Me.UcLibColorHF_TC.BackgroundImage = Nothing
        Me.UcLibColorHF_TC.CheckBoxTrans = False
        Me.UcLibColorHF_TC.ComboOffsetX = 70
        Me.UcLibColorHF_TC.Couleur = "GlobalColor1"
        Me.UcLibColorHF_TC.HideTrans = True
        Me.UcLibColorHF_TC.LabelOffsetX = 0
        Me.UcLibColorHF_TC.MaximumSize = New System.Drawing.Size(1000, 22)
        Me.UcLibColorHF_TC.MinimumSize = New System.Drawing.Size(20, 22)
        Me.UcLibColorHF_TC.Name = "UcLibColorHF_TC"
        Me.UcLibColorHF_TC.NoPalette = False
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.Name = "Label1"
        '
        'UcLibColorHF_BKC
        '
        Me.UcLibColorHF_BKC.AccessibleDescription = Nothing
        Me.UcLibColorHF_BKC.AccessibleName = Nothing
        resources.ApplyResources(Me.UcLibColorHF_BKC, "UcLibColorHF_BKC")
        Me.UcLibColorHF_BKC.BackgroundImage = Nothing
        Me.UcLibColorHF_BKC.CheckBoxTrans = True
        Me.UcLibColorHF_BKC.ComboOffsetX = 70
        Me.UcLibColorHF_BKC.Couleur = "ARGB:FF000000"
        Me.UcLibColorHF_BKC.HideTrans = True
        Me.UcLibColorHF_BKC.LabelOffsetX = 0
        Me.UcLibColorHF_BKC.MaximumSize = New System.Drawing.Size(1000, 22)
        Me.UcLibColorHF_BKC.MinimumSize = New System.Drawing.Size(20, 22)
        Me.UcLibColorHF_BKC.Name = "UcLibColorHF_BKC"
        Me.UcLibColorHF_BKC.NoPalette = False
        '
        'LmShadowLine6
        '
        Me.LmShadowLine6.AccessibleDescription = Nothing
        Me.LmShadowLine6.AccessibleName = Nothing
        resources.ApplyResources(Me.LmShadowLine6, "LmShadowLine6")
        Me.LmShadowLine6.BackgroundImage = Nothing
        Me.LmShadowLine6.Font = Nothing
        Me.LmShadowLine6.Name = "LmShadowLine6"
        '
        'ImageUtilList
        '
        Me.ImageUtilList.ImageStream = CType(resources.GetObject("ImageUtilList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageUtilList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageUtilList.Images.SetKeyName(0, "")
        Me.ImageUtilList.Images.SetKeyName(1, "")
        Me.ImageUtilList.Images.SetKeyName(2, "")
        Me.ImageUtilList.Images.SetKeyName(3, "")
        Me.ImageUtilList.Images.SetKeyName(4, "")
        '
        'TabBlogCalendar
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.ComboBlog)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.UcLibColorC_TC)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.UcLibColorC_BKC)
        Me.Controls.Add(Me.LmShadowLine1)
        Me.Controls.Add(Me.UcLibColorHF_BKC)
        Me.Controls.Add(Me.UcLibColorHF_TC)
        Me.Controls.Add(Me.LmShadowLine6)
        Me.Name = "TabBlogCalendar"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
