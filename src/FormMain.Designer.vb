<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.txtDataPortSerie = New System.Windows.Forms.TextBox
        Me.cbPortCOM = New System.Windows.Forms.ComboBox
        Me.gbPortCOM = New System.Windows.Forms.GroupBox
        Me.btConnect = New System.Windows.Forms.Button
        Me.rb19200 = New System.Windows.Forms.RadioButton
        Me.rb9600 = New System.Windows.Forms.RadioButton
        Me.ipAdresse = New Check_Decoder.MasqueIP
        Me.chkAutoAck = New System.Windows.Forms.CheckBox
        Me.btEtat = New System.Windows.Forms.Button
        Me.gbDataPortSerie = New System.Windows.Forms.GroupBox
        Me.btRepeter = New System.Windows.Forms.Button
        Me.btAck = New System.Windows.Forms.Button
        Me.btStart = New System.Windows.Forms.Button
        Me.btStop = New System.Windows.Forms.Button
        Me.rbCustomTime = New System.Windows.Forms.RadioButton
        Me.dtCustomTime = New System.Windows.Forms.DateTimePicker
        Me.btTime = New System.Windows.Forms.Button
        Me.rbComputerTime = New System.Windows.Forms.RadioButton
        Me.btDistantLoopID = New System.Windows.Forms.Button
        Me.cbDistantLoopID = New System.Windows.Forms.ComboBox
        Me.btDistantLevel = New System.Windows.Forms.Button
        Me.gbDistantDecoder = New System.Windows.Forms.GroupBox
        Me.btSensibilite = New System.Windows.Forms.Button
        Me.numSensibilite = New System.Windows.Forms.NumericUpDown
        Me.gbDecoder = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.gbPortCOM.SuspendLayout()
        Me.gbDataPortSerie.SuspendLayout()
        Me.gbDistantDecoder.SuspendLayout()
        CType(Me.numSensibilite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDecoder.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtDataPortSerie
        '
        Me.txtDataPortSerie.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataPortSerie.Location = New System.Drawing.Point(9, 19)
        Me.txtDataPortSerie.Multiline = True
        Me.txtDataPortSerie.Name = "txtDataPortSerie"
        Me.txtDataPortSerie.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDataPortSerie.Size = New System.Drawing.Size(432, 340)
        Me.txtDataPortSerie.TabIndex = 1
        '
        'cbPortCOM
        '
        Me.cbPortCOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPortCOM.FormattingEnabled = True
        Me.cbPortCOM.Location = New System.Drawing.Point(9, 21)
        Me.cbPortCOM.Name = "cbPortCOM"
        Me.cbPortCOM.Size = New System.Drawing.Size(130, 21)
        Me.cbPortCOM.Sorted = True
        Me.cbPortCOM.TabIndex = 0
        '
        'gbPortCOM
        '
        Me.gbPortCOM.Controls.Add(Me.btConnect)
        Me.gbPortCOM.Controls.Add(Me.rb19200)
        Me.gbPortCOM.Controls.Add(Me.rb9600)
        Me.gbPortCOM.Controls.Add(Me.cbPortCOM)
        Me.gbPortCOM.Controls.Add(Me.ipAdresse)
        Me.gbPortCOM.Location = New System.Drawing.Point(12, 12)
        Me.gbPortCOM.Name = "gbPortCOM"
        Me.gbPortCOM.Size = New System.Drawing.Size(150, 104)
        Me.gbPortCOM.TabIndex = 1
        Me.gbPortCOM.TabStop = False
        Me.gbPortCOM.Text = "Decoder connection"
        '
        'btConnect
        '
        Me.btConnect.Image = CType(resources.GetObject("btConnect.Image"), System.Drawing.Image)
        Me.btConnect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btConnect.Location = New System.Drawing.Point(9, 74)
        Me.btConnect.Name = "btConnect"
        Me.btConnect.Size = New System.Drawing.Size(130, 23)
        Me.btConnect.TabIndex = 11
        Me.btConnect.Text = "Connect"
        Me.btConnect.UseVisualStyleBackColor = True
        '
        'rb19200
        '
        Me.rb19200.AutoSize = True
        Me.rb19200.Checked = True
        Me.rb19200.Location = New System.Drawing.Point(84, 48)
        Me.rb19200.Name = "rb19200"
        Me.rb19200.Size = New System.Drawing.Size(55, 17)
        Me.rb19200.TabIndex = 0
        Me.rb19200.TabStop = True
        Me.rb19200.Text = "19200"
        Me.rb19200.UseVisualStyleBackColor = True
        '
        'rb9600
        '
        Me.rb9600.AutoSize = True
        Me.rb9600.Location = New System.Drawing.Point(9, 48)
        Me.rb9600.Name = "rb9600"
        Me.rb9600.Size = New System.Drawing.Size(49, 17)
        Me.rb9600.TabIndex = 0
        Me.rb9600.Text = "9600"
        Me.rb9600.UseVisualStyleBackColor = True
        '
        'ipAdresse
        '
        Me.ipAdresse.InterceptArrowKeys = False
        Me.ipAdresse.Location = New System.Drawing.Point(9, 48)
        Me.ipAdresse.Name = "ipAdresse"
        Me.ipAdresse.Size = New System.Drawing.Size(130, 20)
        Me.ipAdresse.TabIndex = 1
        Me.ipAdresse.Text = "192 . 168 . 000 . 010"
        Me.ipAdresse.Valeur = "192.168.0.10"
        '
        'chkAutoAck
        '
        Me.chkAutoAck.AutoSize = True
        Me.chkAutoAck.Checked = True
        Me.chkAutoAck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoAck.Location = New System.Drawing.Point(411, 389)
        Me.chkAutoAck.Name = "chkAutoAck"
        Me.chkAutoAck.Size = New System.Drawing.Size(109, 17)
        Me.chkAutoAck.TabIndex = 12
        Me.chkAutoAck.Text = "Auto Ack passing"
        Me.chkAutoAck.UseVisualStyleBackColor = True
        '
        'btEtat
        '
        Me.btEtat.Image = CType(resources.GetObject("btEtat.Image"), System.Drawing.Image)
        Me.btEtat.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btEtat.Location = New System.Drawing.Point(9, 97)
        Me.btEtat.Name = "btEtat"
        Me.btEtat.Size = New System.Drawing.Size(130, 23)
        Me.btEtat.TabIndex = 0
        Me.btEtat.Text = "Status decoder"
        Me.btEtat.UseVisualStyleBackColor = True
        '
        'gbDataPortSerie
        '
        Me.gbDataPortSerie.Controls.Add(Me.txtDataPortSerie)
        Me.gbDataPortSerie.Location = New System.Drawing.Point(175, 12)
        Me.gbDataPortSerie.Name = "gbDataPortSerie"
        Me.gbDataPortSerie.Size = New System.Drawing.Size(451, 369)
        Me.gbDataPortSerie.TabIndex = 0
        Me.gbDataPortSerie.TabStop = False
        Me.gbDataPortSerie.Text = "Data from decoder"
        '
        'btRepeter
        '
        Me.btRepeter.Image = CType(resources.GetObject("btRepeter.Image"), System.Drawing.Image)
        Me.btRepeter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btRepeter.Location = New System.Drawing.Point(9, 169)
        Me.btRepeter.Name = "btRepeter"
        Me.btRepeter.Size = New System.Drawing.Size(130, 23)
        Me.btRepeter.TabIndex = 4
        Me.btRepeter.Text = "Repeat passing"
        Me.btRepeter.UseVisualStyleBackColor = True
        '
        'btAck
        '
        Me.btAck.Image = CType(resources.GetObject("btAck.Image"), System.Drawing.Image)
        Me.btAck.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btAck.Location = New System.Drawing.Point(9, 135)
        Me.btAck.Name = "btAck"
        Me.btAck.Size = New System.Drawing.Size(130, 23)
        Me.btAck.TabIndex = 3
        Me.btAck.Text = "Ack passing"
        Me.btAck.UseVisualStyleBackColor = True
        '
        'btStart
        '
        Me.btStart.Image = CType(resources.GetObject("btStart.Image"), System.Drawing.Image)
        Me.btStart.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btStart.Location = New System.Drawing.Point(9, 21)
        Me.btStart.Name = "btStart"
        Me.btStart.Size = New System.Drawing.Size(130, 23)
        Me.btStart.TabIndex = 4
        Me.btStart.Text = "Start decoder"
        Me.btStart.UseVisualStyleBackColor = True
        '
        'btStop
        '
        Me.btStop.Image = CType(resources.GetObject("btStop.Image"), System.Drawing.Image)
        Me.btStop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btStop.Location = New System.Drawing.Point(9, 59)
        Me.btStop.Name = "btStop"
        Me.btStop.Size = New System.Drawing.Size(130, 23)
        Me.btStop.TabIndex = 5
        Me.btStop.Text = "Stop decoder"
        Me.btStop.UseVisualStyleBackColor = True
        '
        'rbCustomTime
        '
        Me.rbCustomTime.AutoSize = True
        Me.rbCustomTime.Location = New System.Drawing.Point(37, 256)
        Me.rbCustomTime.Name = "rbCustomTime"
        Me.rbCustomTime.Size = New System.Drawing.Size(14, 13)
        Me.rbCustomTime.TabIndex = 9
        Me.rbCustomTime.UseVisualStyleBackColor = True
        '
        'dtCustomTime
        '
        Me.dtCustomTime.CustomFormat = "HH : mm : ss"
        Me.dtCustomTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtCustomTime.Location = New System.Drawing.Point(57, 252)
        Me.dtCustomTime.Name = "dtCustomTime"
        Me.dtCustomTime.ShowUpDown = True
        Me.dtCustomTime.Size = New System.Drawing.Size(82, 20)
        Me.dtCustomTime.TabIndex = 7
        Me.dtCustomTime.Value = New Date(2009, 6, 18, 12, 0, 0, 0)
        '
        'btTime
        '
        Me.btTime.Image = CType(resources.GetObject("btTime.Image"), System.Drawing.Image)
        Me.btTime.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btTime.Location = New System.Drawing.Point(9, 207)
        Me.btTime.Name = "btTime"
        Me.btTime.Size = New System.Drawing.Size(130, 23)
        Me.btTime.TabIndex = 6
        Me.btTime.Text = "Set decoder time"
        Me.btTime.UseVisualStyleBackColor = True
        '
        'rbComputerTime
        '
        Me.rbComputerTime.AutoSize = True
        Me.rbComputerTime.Checked = True
        Me.rbComputerTime.Location = New System.Drawing.Point(37, 233)
        Me.rbComputerTime.Name = "rbComputerTime"
        Me.rbComputerTime.Size = New System.Drawing.Size(92, 17)
        Me.rbComputerTime.TabIndex = 9
        Me.rbComputerTime.TabStop = True
        Me.rbComputerTime.Text = "Computer time"
        Me.rbComputerTime.UseVisualStyleBackColor = True
        '
        'btDistantLoopID
        '
        Me.btDistantLoopID.Image = CType(resources.GetObject("btDistantLoopID.Image"), System.Drawing.Image)
        Me.btDistantLoopID.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btDistantLoopID.Location = New System.Drawing.Point(9, 21)
        Me.btDistantLoopID.Name = "btDistantLoopID"
        Me.btDistantLoopID.Size = New System.Drawing.Size(130, 23)
        Me.btDistantLoopID.TabIndex = 10
        Me.btDistantLoopID.Text = "Set loop ID"
        Me.btDistantLoopID.UseVisualStyleBackColor = True
        '
        'cbDistantLoopID
        '
        Me.cbDistantLoopID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDistantLoopID.FormattingEnabled = True
        Me.cbDistantLoopID.Items.AddRange(New Object() {"B01", "B02", "B03", "B04", "B05", "B06", "B07", "B08"})
        Me.cbDistantLoopID.Location = New System.Drawing.Point(154, 21)
        Me.cbDistantLoopID.Name = "cbDistantLoopID"
        Me.cbDistantLoopID.Size = New System.Drawing.Size(55, 21)
        Me.cbDistantLoopID.Sorted = True
        Me.cbDistantLoopID.TabIndex = 0
        '
        'btDistantLevel
        '
        Me.btDistantLevel.Image = CType(resources.GetObject("btDistantLevel.Image"), System.Drawing.Image)
        Me.btDistantLevel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btDistantLevel.Location = New System.Drawing.Point(9, 50)
        Me.btDistantLevel.Name = "btDistantLevel"
        Me.btDistantLevel.Size = New System.Drawing.Size(130, 23)
        Me.btDistantLevel.TabIndex = 11
        Me.btDistantLevel.Text = "Set level (step 10)"
        Me.btDistantLevel.UseVisualStyleBackColor = True
        '
        'gbDistantDecoder
        '
        Me.gbDistantDecoder.Controls.Add(Me.btDistantLevel)
        Me.gbDistantDecoder.Controls.Add(Me.btDistantLoopID)
        Me.gbDistantDecoder.Controls.Add(Me.cbDistantLoopID)
        Me.gbDistantDecoder.Location = New System.Drawing.Point(175, 396)
        Me.gbDistantDecoder.Name = "gbDistantDecoder"
        Me.gbDistantDecoder.Size = New System.Drawing.Size(221, 79)
        Me.gbDistantDecoder.TabIndex = 9
        Me.gbDistantDecoder.TabStop = False
        Me.gbDistantDecoder.Text = "Distant decoder commands"
        '
        'btSensibilite
        '
        Me.btSensibilite.Image = CType(resources.GetObject("btSensibilite.Image"), System.Drawing.Image)
        Me.btSensibilite.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btSensibilite.Location = New System.Drawing.Point(9, 287)
        Me.btSensibilite.Name = "btSensibilite"
        Me.btSensibilite.Size = New System.Drawing.Size(130, 23)
        Me.btSensibilite.TabIndex = 10
        Me.btSensibilite.Text = "Set sentivity level"
        Me.btSensibilite.UseVisualStyleBackColor = True
        '
        'numSensibilite
        '
        Me.numSensibilite.Location = New System.Drawing.Point(84, 316)
        Me.numSensibilite.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numSensibilite.Name = "numSensibilite"
        Me.numSensibilite.Size = New System.Drawing.Size(55, 20)
        Me.numSensibilite.TabIndex = 11
        '
        'gbDecoder
        '
        Me.gbDecoder.Controls.Add(Me.btRepeter)
        Me.gbDecoder.Controls.Add(Me.btAck)
        Me.gbDecoder.Controls.Add(Me.numSensibilite)
        Me.gbDecoder.Controls.Add(Me.rbComputerTime)
        Me.gbDecoder.Controls.Add(Me.btEtat)
        Me.gbDecoder.Controls.Add(Me.btStop)
        Me.gbDecoder.Controls.Add(Me.btStart)
        Me.gbDecoder.Controls.Add(Me.btSensibilite)
        Me.gbDecoder.Controls.Add(Me.btTime)
        Me.gbDecoder.Controls.Add(Me.dtCustomTime)
        Me.gbDecoder.Controls.Add(Me.rbCustomTime)
        Me.gbDecoder.Location = New System.Drawing.Point(12, 131)
        Me.gbDecoder.Name = "gbDecoder"
        Me.gbDecoder.Size = New System.Drawing.Size(150, 344)
        Me.gbDecoder.TabIndex = 10
        Me.gbDecoder.TabStop = False
        Me.gbDecoder.Text = "Decoder commands"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(411, 412)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(215, 55)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(637, 484)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.chkAutoAck)
        Me.Controls.Add(Me.gbDecoder)
        Me.Controls.Add(Me.gbDistantDecoder)
        Me.Controls.Add(Me.gbDataPortSerie)
        Me.Controls.Add(Me.gbPortCOM)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Check Decoder - TorneTia By Syvivex  (www.syvivex.com)"
        Me.gbPortCOM.ResumeLayout(False)
        Me.gbPortCOM.PerformLayout()
        Me.gbDataPortSerie.ResumeLayout(False)
        Me.gbDataPortSerie.PerformLayout()
        Me.gbDistantDecoder.ResumeLayout(False)
        CType(Me.numSensibilite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDecoder.ResumeLayout(False)
        Me.gbDecoder.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDataPortSerie As System.Windows.Forms.TextBox
    Friend WithEvents cbPortCOM As System.Windows.Forms.ComboBox
    Friend WithEvents gbPortCOM As System.Windows.Forms.GroupBox
    Friend WithEvents gbDataPortSerie As System.Windows.Forms.GroupBox
    Friend WithEvents btEtat As System.Windows.Forms.Button
    Friend WithEvents rb9600 As System.Windows.Forms.RadioButton
    Friend WithEvents rb19200 As System.Windows.Forms.RadioButton
    Friend WithEvents btRepeter As System.Windows.Forms.Button
    Friend WithEvents btAck As System.Windows.Forms.Button
    Friend WithEvents btStart As System.Windows.Forms.Button
    Friend WithEvents btStop As System.Windows.Forms.Button
    Friend WithEvents btTime As System.Windows.Forms.Button
    Friend WithEvents dtCustomTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbCustomTime As System.Windows.Forms.RadioButton
    Friend WithEvents rbComputerTime As System.Windows.Forms.RadioButton
    Friend WithEvents btDistantLoopID As System.Windows.Forms.Button
    Friend WithEvents cbDistantLoopID As System.Windows.Forms.ComboBox
    Friend WithEvents btDistantLevel As System.Windows.Forms.Button
    Friend WithEvents gbDistantDecoder As System.Windows.Forms.GroupBox
    Friend WithEvents btConnect As System.Windows.Forms.Button
    Friend WithEvents ipAdresse As Check_Decoder.MasqueIP
    Friend WithEvents numSensibilite As System.Windows.Forms.NumericUpDown
    Friend WithEvents btSensibilite As System.Windows.Forms.Button
    Friend WithEvents chkAutoAck As System.Windows.Forms.CheckBox
    Friend WithEvents gbDecoder As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

End Class
