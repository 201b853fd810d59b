Option Strict On

Partial Class frmCriteria
    Inherits System.Windows.Forms.Form
    Friend WithEvents btnSetVisibleID As System.Windows.Forms.Button
    Friend WithEvents CriteriaControl1 As CriteriaControl.CriteriaControl
    Friend WithEvents btnCaption As System.Windows.Forms.Button
    Friend WithEvents btnFillCriteria As System.Windows.Forms.Button
    Friend WithEvents btnCreateCriteria As System.Windows.Forms.Button
    Friend WithEvents btnResetCriteria As System.Windows.Forms.Button

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCriteria))
        Me.CriteriaControl1 = New CriteriaControl.CriteriaControl
        Me.btnCaption = New System.Windows.Forms.Button
        Me.btnFillCriteria = New System.Windows.Forms.Button
        Me.btnCreateCriteria = New System.Windows.Forms.Button
        Me.btnResetCriteria = New System.Windows.Forms.Button
        Me.btnSetVisibleID = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'CriteriaControl1
        '
        Me.CriteriaControl1.BackColor = System.Drawing.Color.Gainsboro
        Me.CriteriaControl1.BackColorButtons = System.Drawing.Color.Aqua
        Me.CriteriaControl1.BackColorLabels = System.Drawing.SystemColors.Control
        Me.CriteriaControl1.CriteriaArrayList = CType(resources.GetObject("CriteriaControl1.CriteriaArrayList"), System.Collections.ArrayList)
        Me.CriteriaControl1.ErrorMsg = Nothing
        Me.CriteriaControl1.FontButtons = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.CriteriaControl1.FontFieldCombos = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.CriteriaControl1.FontLabels = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.CriteriaControl1.FontOperatorCombos = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.CriteriaControl1.FontSyndesiCombos = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.CriteriaControl1.FontValueTextbox = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.CriteriaControl1.ForeColorButtons = System.Drawing.Color.CornflowerBlue
        Me.CriteriaControl1.ForeColorFieldCombos = System.Drawing.Color.IndianRed
        Me.CriteriaControl1.ForeColorLabels = System.Drawing.SystemColors.ControlText
        Me.CriteriaControl1.ForeColorOperatorCombos = System.Drawing.Color.ForestGreen
        Me.CriteriaControl1.ForeColorSyndesiCombos = System.Drawing.Color.DodgerBlue
        Me.CriteriaControl1.ForeColorValueTextbox = System.Drawing.Color.Magenta
        Me.CriteriaControl1.Name = "CriteriaControl1"
        Me.CriteriaControl1.Size = New System.Drawing.Size(456, 168)
        Me.CriteriaControl1.SortedFieldCombos = False
        Me.CriteriaControl1.TabIndex = 0
        Me.CriteriaControl1.VisibleBtnCancel = True
        Me.CriteriaControl1.VisibleBtnOK = True
        '
        'btnCaption
        '
        Me.btnCaption.Location = New System.Drawing.Point(16, 184)
        Me.btnCaption.Name = "btnCaption"
        Me.btnCaption.Size = New System.Drawing.Size(104, 32)
        Me.btnCaption.TabIndex = 2
        Me.btnCaption.Text = "Set Caption για ΕΠΩΝΥΜΟ"
        '
        'btnFillCriteria
        '
        Me.btnFillCriteria.Location = New System.Drawing.Point(136, 184)
        Me.btnFillCriteria.Name = "btnFillCriteria"
        Me.btnFillCriteria.Size = New System.Drawing.Size(160, 32)
        Me.btnFillCriteria.TabIndex = 3
        Me.btnFillCriteria.Text = "Αυτόματη διαμόρφωση των κριτηρίων μέσω κώδικα"
        '
        'btnCreateCriteria
        '
        Me.btnCreateCriteria.Location = New System.Drawing.Point(312, 184)
        Me.btnCreateCriteria.Name = "btnCreateCriteria"
        Me.btnCreateCriteria.Size = New System.Drawing.Size(128, 32)
        Me.btnCreateCriteria.TabIndex = 4
        Me.btnCreateCriteria.Text = "Δημιούργησε τα κριτήρια από εδώ"
        '
        'btnResetCriteria
        '
        Me.btnResetCriteria.Location = New System.Drawing.Point(16, 232)
        Me.btnResetCriteria.Name = "btnResetCriteria"
        Me.btnResetCriteria.Size = New System.Drawing.Size(280, 24)
        Me.btnResetCriteria.TabIndex = 5
        Me.btnResetCriteria.Text = "Μηδενισμός DataTableSource"
        '
        'btnSetVisibleID
        '
        Me.btnSetVisibleID.Location = New System.Drawing.Point(312, 224)
        Me.btnSetVisibleID.Name = "btnSetVisibleID"
        Me.btnSetVisibleID.Size = New System.Drawing.Size(128, 32)
        Me.btnSetVisibleID.TabIndex = 6
        Me.btnSetVisibleID.Text = "Να μην εμφανίζεται το ID"
        '
        'frmCriteria
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(456, 269)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnSetVisibleID, Me.btnResetCriteria, Me.btnCreateCriteria, Me.btnFillCriteria, Me.btnCaption, Me.CriteriaControl1})
        Me.Name = "frmCriteria"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CriteriaControl Ver 1.3 Test - Υπόδειγμα χρήσης"
        Me.ResumeLayout(False)

    End Sub

End Class
