<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.btGenerate = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabReplaceVeh = New System.Windows.Forms.TabPage()
        Me.edtCarcols = New System.Windows.Forms.TextBox()
        Me.btHistoric = New System.Windows.Forms.Button()
        Me.cbAuthor = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.rbTLaD = New System.Windows.Forms.RadioButton()
        Me.rbTBoGT = New System.Windows.Forms.RadioButton()
        Me.rbMain = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.listModdedModels = New System.Windows.Forms.ListBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.edtHandlingAux = New System.Windows.Forms.TextBox()
        Me.cbCarList = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.edtVehicles = New System.Windows.Forms.TextBox()
        Me.edtHandling = New System.Windows.Forms.TextBox()
        Me.edtName = New System.Windows.Forms.TextBox()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.tabReplaceVeh.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btGenerate
        '
        Me.btGenerate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btGenerate.Location = New System.Drawing.Point(513, 422)
        Me.btGenerate.Name = "btGenerate"
        Me.btGenerate.Size = New System.Drawing.Size(105, 23)
        Me.btGenerate.TabIndex = 8
        Me.btGenerate.Text = "Generate file"
        Me.btGenerate.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Multiselect = True
        Me.OpenFileDialog1.Title = "Select the vehicle model files"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tabReplaceVeh)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(606, 330)
        Me.TabControl1.TabIndex = 26
        '
        'tabReplaceVeh
        '
        Me.tabReplaceVeh.Controls.Add(Me.edtCarcols)
        Me.tabReplaceVeh.Controls.Add(Me.btHistoric)
        Me.tabReplaceVeh.Controls.Add(Me.cbAuthor)
        Me.tabReplaceVeh.Controls.Add(Me.Panel1)
        Me.tabReplaceVeh.Controls.Add(Me.Label8)
        Me.tabReplaceVeh.Controls.Add(Me.listModdedModels)
        Me.tabReplaceVeh.Controls.Add(Me.Label7)
        Me.tabReplaceVeh.Controls.Add(Me.Label6)
        Me.tabReplaceVeh.Controls.Add(Me.edtHandlingAux)
        Me.tabReplaceVeh.Controls.Add(Me.cbCarList)
        Me.tabReplaceVeh.Controls.Add(Me.Label5)
        Me.tabReplaceVeh.Controls.Add(Me.Label4)
        Me.tabReplaceVeh.Controls.Add(Me.Label3)
        Me.tabReplaceVeh.Controls.Add(Me.Label2)
        Me.tabReplaceVeh.Controls.Add(Me.Label1)
        Me.tabReplaceVeh.Controls.Add(Me.edtVehicles)
        Me.tabReplaceVeh.Controls.Add(Me.edtHandling)
        Me.tabReplaceVeh.Controls.Add(Me.edtName)
        Me.tabReplaceVeh.Location = New System.Drawing.Point(4, 22)
        Me.tabReplaceVeh.Name = "tabReplaceVeh"
        Me.tabReplaceVeh.Padding = New System.Windows.Forms.Padding(3)
        Me.tabReplaceVeh.Size = New System.Drawing.Size(598, 304)
        Me.tabReplaceVeh.TabIndex = 0
        Me.tabReplaceVeh.Text = "Replace Vehicles"
        Me.tabReplaceVeh.UseVisualStyleBackColor = True
        '
        'edtCarcols
        '
        Me.edtCarcols.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtCarcols.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edtCarcols.Location = New System.Drawing.Point(12, 266)
        Me.edtCarcols.Name = "edtCarcols"
        Me.edtCarcols.Size = New System.Drawing.Size(570, 23)
        Me.edtCarcols.TabIndex = 36
        Me.edtCarcols.WordWrap = False
        '
        'btHistoric
        '
        Me.btHistoric.Location = New System.Drawing.Point(507, 94)
        Me.btHistoric.Name = "btHistoric"
        Me.btHistoric.Size = New System.Drawing.Size(75, 23)
        Me.btHistoric.TabIndex = 39
        Me.btHistoric.Text = "History"
        Me.btHistoric.UseVisualStyleBackColor = True
        '
        'cbAuthor
        '
        Me.cbAuthor.Font = New System.Drawing.Font("Courier New", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAuthor.FormattingEnabled = True
        Me.cbAuthor.Location = New System.Drawing.Point(202, 32)
        Me.cbAuthor.Name = "cbAuthor"
        Me.cbAuthor.Size = New System.Drawing.Size(223, 25)
        Me.cbAuthor.TabIndex = 27
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.rbTLaD)
        Me.Panel1.Controls.Add(Me.rbTBoGT)
        Me.Panel1.Controls.Add(Me.rbMain)
        Me.Panel1.Location = New System.Drawing.Point(507, 11)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(75, 75)
        Me.Panel1.TabIndex = 43
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(1, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Episode:"
        '
        'rbTLaD
        '
        Me.rbTLaD.AutoSize = True
        Me.rbTLaD.Location = New System.Drawing.Point(5, 55)
        Me.rbTLaD.Name = "rbTLaD"
        Me.rbTLaD.Size = New System.Drawing.Size(52, 17)
        Me.rbTLaD.TabIndex = 23
        Me.rbTLaD.Text = "TLaD"
        Me.rbTLaD.UseVisualStyleBackColor = True
        '
        'rbTBoGT
        '
        Me.rbTBoGT.AutoSize = True
        Me.rbTBoGT.Location = New System.Drawing.Point(5, 37)
        Me.rbTBoGT.Name = "rbTBoGT"
        Me.rbTBoGT.Size = New System.Drawing.Size(60, 17)
        Me.rbTBoGT.TabIndex = 22
        Me.rbTBoGT.Text = "TBoGT"
        Me.rbTBoGT.UseVisualStyleBackColor = True
        '
        'rbMain
        '
        Me.rbMain.AutoSize = True
        Me.rbMain.Checked = True
        Me.rbMain.Location = New System.Drawing.Point(5, 19)
        Me.rbMain.Name = "rbMain"
        Me.rbMain.Size = New System.Drawing.Size(48, 17)
        Me.rbMain.TabIndex = 21
        Me.rbMain.TabStop = True
        Me.rbMain.Text = "Main"
        Me.rbMain.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(199, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "Author"
        '
        'listModdedModels
        '
        Me.listModdedModels.Location = New System.Drawing.Point(241, 83)
        Me.listModdedModels.Name = "listModdedModels"
        Me.listModdedModels.Size = New System.Drawing.Size(250, 30)
        Me.listModdedModels.TabIndex = 29
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(238, 67)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(135, 13)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "Modded vehicle model files"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 164)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(357, 13)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "Handling.dat second line (helicopter, planes, boats, spaceships, whatever)"
        '
        'edtHandlingAux
        '
        Me.edtHandlingAux.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtHandlingAux.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edtHandlingAux.Location = New System.Drawing.Point(12, 180)
        Me.edtHandlingAux.Name = "edtHandlingAux"
        Me.edtHandlingAux.Size = New System.Drawing.Size(570, 23)
        Me.edtHandlingAux.TabIndex = 33
        Me.edtHandlingAux.WordWrap = False
        '
        'cbCarList
        '
        Me.cbCarList.Font = New System.Drawing.Font("Courier New", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCarList.FormattingEnabled = True
        Me.cbCarList.Location = New System.Drawing.Point(12, 83)
        Me.cbCarList.Name = "cbCarList"
        Me.cbCarList.Size = New System.Drawing.Size(223, 25)
        Me.cbCarList.TabIndex = 28
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(127, 13)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "Select vehicle to replace:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 250)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "Carcols.dat line"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 207)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Vehicles.ide line"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Handling.dat line"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Name"
        '
        'edtVehicles
        '
        Me.edtVehicles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtVehicles.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edtVehicles.Location = New System.Drawing.Point(12, 223)
        Me.edtVehicles.Name = "edtVehicles"
        Me.edtVehicles.Size = New System.Drawing.Size(570, 23)
        Me.edtVehicles.TabIndex = 34
        Me.edtVehicles.WordWrap = False
        '
        'edtHandling
        '
        Me.edtHandling.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtHandling.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edtHandling.Location = New System.Drawing.Point(12, 139)
        Me.edtHandling.Name = "edtHandling"
        Me.edtHandling.Size = New System.Drawing.Size(570, 23)
        Me.edtHandling.TabIndex = 30
        Me.edtHandling.WordWrap = False
        '
        'edtName
        '
        Me.edtName.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edtName.Location = New System.Drawing.Point(12, 33)
        Me.edtName.Name = "edtName"
        Me.edtName.Size = New System.Drawing.Size(174, 24)
        Me.edtName.TabIndex = 26
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.LinkLabel3.Location = New System.Drawing.Point(126, 409)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(159, 13)
        Me.LinkLabel3.TabIndex = 50
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "www.modsblog.example"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.LinkLabel2.Location = New System.Drawing.Point(126, 392)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(188, 13)
        Me.LinkLabel2.TabIndex = 49
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "www.youtube.com/user/ExampleModder"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.LinkLabel1.Location = New System.Drawing.Point(126, 375)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(175, 13)
        Me.LinkLabel1.TabIndex = 48
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.facebook.com/ExampleModderPage"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackgroundImage = Global.My.Resources.Resources.PelriRia_Mods_copy
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Panel2.Location = New System.Drawing.Point(8, 348)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(118, 101)
        Me.Panel2.TabIndex = 51
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(126, 436)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 52
        Me.Label10.Text = "1.0.0.2"
        '
        'FormMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(633, 457)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btGenerate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GTA IV .oiv generator for Vehicles"
        Me.TabControl1.ResumeLayout(False)
        Me.tabReplaceVeh.ResumeLayout(False)
        Me.tabReplaceVeh.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btGenerate As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabReplaceVeh As System.Windows.Forms.TabPage
    Friend WithEvents edtCarcols As System.Windows.Forms.TextBox
    Friend WithEvents btHistoric As System.Windows.Forms.Button
    Friend WithEvents cbAuthor As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents rbTLaD As System.Windows.Forms.RadioButton
    Friend WithEvents rbTBoGT As System.Windows.Forms.RadioButton
    Friend WithEvents rbMain As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents listModdedModels As System.Windows.Forms.ListBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents edtHandlingAux As System.Windows.Forms.TextBox
    Friend WithEvents cbCarList As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents edtVehicles As System.Windows.Forms.TextBox
    Friend WithEvents edtHandling As System.Windows.Forms.TextBox
    Friend WithEvents edtName As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label

End Class
