<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRptExistencias
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucRptExistencias))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboOrden = New C1.Win.C1List.C1Combo()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboMarcas = New C1.Win.C1List.C1Combo()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.tbLetraSeleccionada = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkAgruparPorMarca = New System.Windows.Forms.CheckBox()
        Me.btn9 = New System.Windows.Forms.Button()
        Me.btn8 = New System.Windows.Forms.Button()
        Me.btn7 = New System.Windows.Forms.Button()
        Me.btn6 = New System.Windows.Forms.Button()
        Me.btn5 = New System.Windows.Forms.Button()
        Me.btn4 = New System.Windows.Forms.Button()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.btn2 = New System.Windows.Forms.Button()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.btn0 = New System.Windows.Forms.Button()
        Me.btnZ = New System.Windows.Forms.Button()
        Me.btnY = New System.Windows.Forms.Button()
        Me.btnX = New System.Windows.Forms.Button()
        Me.btnW = New System.Windows.Forms.Button()
        Me.btnV = New System.Windows.Forms.Button()
        Me.btnU = New System.Windows.Forms.Button()
        Me.btnT = New System.Windows.Forms.Button()
        Me.btnS = New System.Windows.Forms.Button()
        Me.btnR = New System.Windows.Forms.Button()
        Me.btnQ = New System.Windows.Forms.Button()
        Me.btnP = New System.Windows.Forms.Button()
        Me.btnO = New System.Windows.Forms.Button()
        Me.btnÑ = New System.Windows.Forms.Button()
        Me.btnN = New System.Windows.Forms.Button()
        Me.btnM = New System.Windows.Forms.Button()
        Me.btnL = New System.Windows.Forms.Button()
        Me.btnK = New System.Windows.Forms.Button()
        Me.btnJ = New System.Windows.Forms.Button()
        Me.btnI = New System.Windows.Forms.Button()
        Me.btnH = New System.Windows.Forms.Button()
        Me.btnG = New System.Windows.Forms.Button()
        Me.btnF = New System.Windows.Forms.Button()
        Me.btnE = New System.Windows.Forms.Button()
        Me.btnD = New System.Windows.Forms.Button()
        Me.btnC = New System.Windows.Forms.Button()
        Me.btnB = New System.Windows.Forms.Button()
        Me.btnA = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkTodos = New System.Windows.Forms.CheckBox()
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cboOrden, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboMarcas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboOrden)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboMarcas)
        Me.GroupBox1.Controls.Add(Me.btnAceptar)
        Me.GroupBox1.Controls.Add(Me.tbLetraSeleccionada)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.chkAgruparPorMarca)
        Me.GroupBox1.Controls.Add(Me.btn9)
        Me.GroupBox1.Controls.Add(Me.btn8)
        Me.GroupBox1.Controls.Add(Me.btn7)
        Me.GroupBox1.Controls.Add(Me.btn6)
        Me.GroupBox1.Controls.Add(Me.btn5)
        Me.GroupBox1.Controls.Add(Me.btn4)
        Me.GroupBox1.Controls.Add(Me.btn3)
        Me.GroupBox1.Controls.Add(Me.btn2)
        Me.GroupBox1.Controls.Add(Me.btn1)
        Me.GroupBox1.Controls.Add(Me.btn0)
        Me.GroupBox1.Controls.Add(Me.btnZ)
        Me.GroupBox1.Controls.Add(Me.btnY)
        Me.GroupBox1.Controls.Add(Me.btnX)
        Me.GroupBox1.Controls.Add(Me.btnW)
        Me.GroupBox1.Controls.Add(Me.btnV)
        Me.GroupBox1.Controls.Add(Me.btnU)
        Me.GroupBox1.Controls.Add(Me.btnT)
        Me.GroupBox1.Controls.Add(Me.btnS)
        Me.GroupBox1.Controls.Add(Me.btnR)
        Me.GroupBox1.Controls.Add(Me.btnQ)
        Me.GroupBox1.Controls.Add(Me.btnP)
        Me.GroupBox1.Controls.Add(Me.btnO)
        Me.GroupBox1.Controls.Add(Me.btnÑ)
        Me.GroupBox1.Controls.Add(Me.btnN)
        Me.GroupBox1.Controls.Add(Me.btnM)
        Me.GroupBox1.Controls.Add(Me.btnL)
        Me.GroupBox1.Controls.Add(Me.btnK)
        Me.GroupBox1.Controls.Add(Me.btnJ)
        Me.GroupBox1.Controls.Add(Me.btnI)
        Me.GroupBox1.Controls.Add(Me.btnH)
        Me.GroupBox1.Controls.Add(Me.btnG)
        Me.GroupBox1.Controls.Add(Me.btnF)
        Me.GroupBox1.Controls.Add(Me.btnE)
        Me.GroupBox1.Controls.Add(Me.btnD)
        Me.GroupBox1.Controls.Add(Me.btnC)
        Me.GroupBox1.Controls.Add(Me.btnB)
        Me.GroupBox1.Controls.Add(Me.btnA)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chkTodos)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(681, 145)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'cboOrden
        '
        Me.cboOrden.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cboOrden.AllowColMove = False
        Me.cboOrden.AllowSort = False
        Me.cboOrden.AlternatingRows = True
        Me.cboOrden.AutoCompletion = True
        Me.cboOrden.AutoDropDown = True
        Me.cboOrden.AutoSelect = True
        Me.cboOrden.Caption = ""
        Me.cboOrden.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboOrden.ColumnHeaders = False
        Me.cboOrden.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.cboOrden.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.cboOrden.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cboOrden.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cboOrden.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOrden.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cboOrden.Images.Add(CType(resources.GetObject("cboOrden.Images"), System.Drawing.Image))
        Me.cboOrden.Location = New System.Drawing.Point(323, 78)
        Me.cboOrden.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.cboOrden.MatchEntryTimeout = CType(2000, Long)
        Me.cboOrden.MaxDropDownItems = CType(5, Short)
        Me.cboOrden.MaxLength = 32767
        Me.cboOrden.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboOrden.Name = "cboOrden"
        Me.cboOrden.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cboOrden.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboOrden.Size = New System.Drawing.Size(271, 21)
        Me.cboOrden.TabIndex = 41
        Me.cboOrden.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboOrden.PropBag = resources.GetString("cboOrden.PropBag")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(281, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Orden"
        '
        'cboMarcas
        '
        Me.cboMarcas.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cboMarcas.AllowColMove = False
        Me.cboMarcas.AllowSort = False
        Me.cboMarcas.AlternatingRows = True
        Me.cboMarcas.AutoCompletion = True
        Me.cboMarcas.AutoDropDown = True
        Me.cboMarcas.AutoSelect = True
        Me.cboMarcas.Caption = ""
        Me.cboMarcas.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMarcas.ColumnHeaders = False
        Me.cboMarcas.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.cboMarcas.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.cboMarcas.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cboMarcas.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cboMarcas.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMarcas.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cboMarcas.Enabled = False
        Me.cboMarcas.Images.Add(CType(resources.GetObject("cboMarcas.Images"), System.Drawing.Image))
        Me.cboMarcas.Location = New System.Drawing.Point(145, 112)
        Me.cboMarcas.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.cboMarcas.MatchEntryTimeout = CType(2000, Long)
        Me.cboMarcas.MaxDropDownItems = CType(5, Short)
        Me.cboMarcas.MaxLength = 32767
        Me.cboMarcas.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cboMarcas.Name = "cboMarcas"
        Me.cboMarcas.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cboMarcas.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cboMarcas.Size = New System.Drawing.Size(449, 21)
        Me.cboMarcas.TabIndex = 44
        Me.cboMarcas.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.cboMarcas.PropBag = resources.GetString("cboMarcas.PropBag")
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAceptar.Location = New System.Drawing.Point(608, 78)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(62, 62)
        Me.btnAceptar.TabIndex = 45
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'tbLetraSeleccionada
        '
        Me.tbLetraSeleccionada.BackColor = System.Drawing.Color.Yellow
        Me.tbLetraSeleccionada.Enabled = False
        Me.tbLetraSeleccionada.Location = New System.Drawing.Point(259, 77)
        Me.tbLetraSeleccionada.Name = "tbLetraSeleccionada"
        Me.tbLetraSeleccionada.ReadOnly = True
        Me.tbLetraSeleccionada.Size = New System.Drawing.Size(16, 20)
        Me.tbLetraSeleccionada.TabIndex = 39
        Me.tbLetraSeleccionada.TabStop = False
        Me.tbLetraSeleccionada.Text = "-"
        Me.tbLetraSeleccionada.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 13)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "Agrupar por marca"
        '
        'chkAgruparPorMarca
        '
        Me.chkAgruparPorMarca.AutoSize = True
        Me.chkAgruparPorMarca.Location = New System.Drawing.Point(124, 115)
        Me.chkAgruparPorMarca.Name = "chkAgruparPorMarca"
        Me.chkAgruparPorMarca.Size = New System.Drawing.Size(15, 14)
        Me.chkAgruparPorMarca.TabIndex = 43
        Me.chkAgruparPorMarca.UseVisualStyleBackColor = True
        '
        'btn9
        '
        Me.btn9.AutoSize = True
        Me.btn9.Location = New System.Drawing.Point(227, 75)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(24, 23)
        Me.btn9.TabIndex = 38
        Me.btn9.Text = "9"
        Me.btn9.UseVisualStyleBackColor = True
        '
        'btn8
        '
        Me.btn8.AutoSize = True
        Me.btn8.Location = New System.Drawing.Point(203, 75)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(24, 23)
        Me.btn8.TabIndex = 37
        Me.btn8.Text = "8"
        Me.btn8.UseVisualStyleBackColor = True
        '
        'btn7
        '
        Me.btn7.AutoSize = True
        Me.btn7.Location = New System.Drawing.Point(178, 75)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(25, 23)
        Me.btn7.TabIndex = 36
        Me.btn7.Text = "7"
        Me.btn7.UseVisualStyleBackColor = True
        '
        'btn6
        '
        Me.btn6.AutoSize = True
        Me.btn6.Location = New System.Drawing.Point(153, 75)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(25, 23)
        Me.btn6.TabIndex = 35
        Me.btn6.Text = "6"
        Me.btn6.UseVisualStyleBackColor = True
        '
        'btn5
        '
        Me.btn5.AutoSize = True
        Me.btn5.Location = New System.Drawing.Point(129, 75)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(24, 23)
        Me.btn5.TabIndex = 34
        Me.btn5.Text = "5"
        Me.btn5.UseVisualStyleBackColor = True
        '
        'btn4
        '
        Me.btn4.AutoSize = True
        Me.btn4.Location = New System.Drawing.Point(106, 75)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(24, 23)
        Me.btn4.TabIndex = 33
        Me.btn4.Text = "4"
        Me.btn4.UseVisualStyleBackColor = True
        '
        'btn3
        '
        Me.btn3.AutoSize = True
        Me.btn3.Location = New System.Drawing.Point(81, 75)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(25, 23)
        Me.btn3.TabIndex = 32
        Me.btn3.Text = "3"
        Me.btn3.UseVisualStyleBackColor = True
        '
        'btn2
        '
        Me.btn2.AutoSize = True
        Me.btn2.Location = New System.Drawing.Point(57, 75)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(24, 23)
        Me.btn2.TabIndex = 31
        Me.btn2.Text = "2"
        Me.btn2.UseVisualStyleBackColor = True
        '
        'btn1
        '
        Me.btn1.AutoSize = True
        Me.btn1.Location = New System.Drawing.Point(33, 75)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(24, 23)
        Me.btn1.TabIndex = 30
        Me.btn1.Text = "1"
        Me.btn1.UseVisualStyleBackColor = True
        '
        'btn0
        '
        Me.btn0.AutoSize = True
        Me.btn0.Location = New System.Drawing.Point(9, 75)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(24, 23)
        Me.btn0.TabIndex = 29
        Me.btn0.Text = "0"
        Me.btn0.UseVisualStyleBackColor = True
        '
        'btnZ
        '
        Me.btnZ.AutoSize = True
        Me.btnZ.Location = New System.Drawing.Point(646, 46)
        Me.btnZ.Name = "btnZ"
        Me.btnZ.Size = New System.Drawing.Size(24, 23)
        Me.btnZ.TabIndex = 28
        Me.btnZ.Text = "Z"
        Me.btnZ.UseVisualStyleBackColor = True
        '
        'btnY
        '
        Me.btnY.AutoSize = True
        Me.btnY.Location = New System.Drawing.Point(622, 46)
        Me.btnY.Name = "btnY"
        Me.btnY.Size = New System.Drawing.Size(24, 23)
        Me.btnY.TabIndex = 27
        Me.btnY.Text = "Y"
        Me.btnY.UseVisualStyleBackColor = True
        '
        'btnX
        '
        Me.btnX.AutoSize = True
        Me.btnX.Location = New System.Drawing.Point(598, 46)
        Me.btnX.Name = "btnX"
        Me.btnX.Size = New System.Drawing.Size(24, 23)
        Me.btnX.TabIndex = 26
        Me.btnX.Text = "X"
        Me.btnX.UseVisualStyleBackColor = True
        '
        'btnW
        '
        Me.btnW.AutoSize = True
        Me.btnW.Location = New System.Drawing.Point(570, 46)
        Me.btnW.Name = "btnW"
        Me.btnW.Size = New System.Drawing.Size(28, 23)
        Me.btnW.TabIndex = 25
        Me.btnW.Text = "W"
        Me.btnW.UseVisualStyleBackColor = True
        '
        'btnV
        '
        Me.btnV.AutoSize = True
        Me.btnV.Location = New System.Drawing.Point(546, 46)
        Me.btnV.Name = "btnV"
        Me.btnV.Size = New System.Drawing.Size(24, 23)
        Me.btnV.TabIndex = 24
        Me.btnV.Text = "V"
        Me.btnV.UseVisualStyleBackColor = True
        '
        'btnU
        '
        Me.btnU.AutoSize = True
        Me.btnU.Location = New System.Drawing.Point(521, 46)
        Me.btnU.Name = "btnU"
        Me.btnU.Size = New System.Drawing.Size(25, 23)
        Me.btnU.TabIndex = 23
        Me.btnU.Text = "U"
        Me.btnU.UseVisualStyleBackColor = True
        '
        'btnT
        '
        Me.btnT.AutoSize = True
        Me.btnT.Location = New System.Drawing.Point(497, 46)
        Me.btnT.Name = "btnT"
        Me.btnT.Size = New System.Drawing.Size(24, 23)
        Me.btnT.TabIndex = 22
        Me.btnT.Text = "T"
        Me.btnT.UseVisualStyleBackColor = True
        '
        'btnS
        '
        Me.btnS.AutoSize = True
        Me.btnS.Location = New System.Drawing.Point(473, 46)
        Me.btnS.Name = "btnS"
        Me.btnS.Size = New System.Drawing.Size(24, 23)
        Me.btnS.TabIndex = 21
        Me.btnS.Text = "S"
        Me.btnS.UseVisualStyleBackColor = True
        '
        'btnR
        '
        Me.btnR.AutoSize = True
        Me.btnR.Location = New System.Drawing.Point(448, 46)
        Me.btnR.Name = "btnR"
        Me.btnR.Size = New System.Drawing.Size(25, 23)
        Me.btnR.TabIndex = 20
        Me.btnR.Text = "R"
        Me.btnR.UseVisualStyleBackColor = True
        '
        'btnQ
        '
        Me.btnQ.AutoSize = True
        Me.btnQ.Location = New System.Drawing.Point(423, 46)
        Me.btnQ.Name = "btnQ"
        Me.btnQ.Size = New System.Drawing.Size(25, 23)
        Me.btnQ.TabIndex = 19
        Me.btnQ.Text = "Q"
        Me.btnQ.UseVisualStyleBackColor = True
        '
        'btnP
        '
        Me.btnP.AutoSize = True
        Me.btnP.Location = New System.Drawing.Point(399, 46)
        Me.btnP.Name = "btnP"
        Me.btnP.Size = New System.Drawing.Size(24, 23)
        Me.btnP.TabIndex = 18
        Me.btnP.Text = "P"
        Me.btnP.UseVisualStyleBackColor = True
        '
        'btnO
        '
        Me.btnO.AutoSize = True
        Me.btnO.Location = New System.Drawing.Point(374, 46)
        Me.btnO.Name = "btnO"
        Me.btnO.Size = New System.Drawing.Size(25, 23)
        Me.btnO.TabIndex = 17
        Me.btnO.Text = "O"
        Me.btnO.UseVisualStyleBackColor = True
        '
        'btnÑ
        '
        Me.btnÑ.AutoSize = True
        Me.btnÑ.Location = New System.Drawing.Point(349, 46)
        Me.btnÑ.Name = "btnÑ"
        Me.btnÑ.Size = New System.Drawing.Size(25, 23)
        Me.btnÑ.TabIndex = 16
        Me.btnÑ.Text = "Ñ"
        Me.btnÑ.UseVisualStyleBackColor = True
        '
        'btnN
        '
        Me.btnN.AutoSize = True
        Me.btnN.Location = New System.Drawing.Point(325, 46)
        Me.btnN.Name = "btnN"
        Me.btnN.Size = New System.Drawing.Size(25, 23)
        Me.btnN.TabIndex = 15
        Me.btnN.Text = "N"
        Me.btnN.UseVisualStyleBackColor = True
        '
        'btnM
        '
        Me.btnM.AutoSize = True
        Me.btnM.Location = New System.Drawing.Point(299, 46)
        Me.btnM.Name = "btnM"
        Me.btnM.Size = New System.Drawing.Size(26, 23)
        Me.btnM.TabIndex = 14
        Me.btnM.Text = "M"
        Me.btnM.UseVisualStyleBackColor = True
        '
        'btnL
        '
        Me.btnL.AutoSize = True
        Me.btnL.Location = New System.Drawing.Point(275, 46)
        Me.btnL.Name = "btnL"
        Me.btnL.Size = New System.Drawing.Size(24, 23)
        Me.btnL.TabIndex = 13
        Me.btnL.Text = "L"
        Me.btnL.UseVisualStyleBackColor = True
        '
        'btnK
        '
        Me.btnK.AutoSize = True
        Me.btnK.Location = New System.Drawing.Point(251, 46)
        Me.btnK.Name = "btnK"
        Me.btnK.Size = New System.Drawing.Size(24, 23)
        Me.btnK.TabIndex = 12
        Me.btnK.Text = "K"
        Me.btnK.UseVisualStyleBackColor = True
        '
        'btnJ
        '
        Me.btnJ.AutoSize = True
        Me.btnJ.Location = New System.Drawing.Point(227, 46)
        Me.btnJ.Name = "btnJ"
        Me.btnJ.Size = New System.Drawing.Size(24, 23)
        Me.btnJ.TabIndex = 11
        Me.btnJ.Text = "J"
        Me.btnJ.UseVisualStyleBackColor = True
        '
        'btnI
        '
        Me.btnI.AutoSize = True
        Me.btnI.Location = New System.Drawing.Point(203, 46)
        Me.btnI.Name = "btnI"
        Me.btnI.Size = New System.Drawing.Size(24, 23)
        Me.btnI.TabIndex = 10
        Me.btnI.Text = "I"
        Me.btnI.UseVisualStyleBackColor = True
        '
        'btnH
        '
        Me.btnH.AutoSize = True
        Me.btnH.Location = New System.Drawing.Point(178, 46)
        Me.btnH.Name = "btnH"
        Me.btnH.Size = New System.Drawing.Size(25, 23)
        Me.btnH.TabIndex = 9
        Me.btnH.Text = "H"
        Me.btnH.UseVisualStyleBackColor = True
        '
        'btnG
        '
        Me.btnG.AutoSize = True
        Me.btnG.Location = New System.Drawing.Point(153, 46)
        Me.btnG.Name = "btnG"
        Me.btnG.Size = New System.Drawing.Size(25, 23)
        Me.btnG.TabIndex = 8
        Me.btnG.Text = "G"
        Me.btnG.UseVisualStyleBackColor = True
        '
        'btnF
        '
        Me.btnF.AutoSize = True
        Me.btnF.Location = New System.Drawing.Point(129, 46)
        Me.btnF.Name = "btnF"
        Me.btnF.Size = New System.Drawing.Size(24, 23)
        Me.btnF.TabIndex = 7
        Me.btnF.Text = "F"
        Me.btnF.UseVisualStyleBackColor = True
        '
        'btnE
        '
        Me.btnE.AutoSize = True
        Me.btnE.Location = New System.Drawing.Point(106, 46)
        Me.btnE.Name = "btnE"
        Me.btnE.Size = New System.Drawing.Size(24, 23)
        Me.btnE.TabIndex = 6
        Me.btnE.Text = "E"
        Me.btnE.UseVisualStyleBackColor = True
        '
        'btnD
        '
        Me.btnD.AutoSize = True
        Me.btnD.Location = New System.Drawing.Point(81, 46)
        Me.btnD.Name = "btnD"
        Me.btnD.Size = New System.Drawing.Size(25, 23)
        Me.btnD.TabIndex = 5
        Me.btnD.Text = "D"
        Me.btnD.UseVisualStyleBackColor = True
        '
        'btnC
        '
        Me.btnC.AutoSize = True
        Me.btnC.Location = New System.Drawing.Point(57, 46)
        Me.btnC.Name = "btnC"
        Me.btnC.Size = New System.Drawing.Size(24, 23)
        Me.btnC.TabIndex = 4
        Me.btnC.Text = "C"
        Me.btnC.UseVisualStyleBackColor = True
        '
        'btnB
        '
        Me.btnB.AutoSize = True
        Me.btnB.Location = New System.Drawing.Point(33, 46)
        Me.btnB.Name = "btnB"
        Me.btnB.Size = New System.Drawing.Size(24, 23)
        Me.btnB.TabIndex = 3
        Me.btnB.Text = "B"
        Me.btnB.UseVisualStyleBackColor = True
        '
        'btnA
        '
        Me.btnA.AutoSize = True
        Me.btnA.Location = New System.Drawing.Point(9, 46)
        Me.btnA.Name = "btnA"
        Me.btnA.Size = New System.Drawing.Size(24, 23)
        Me.btnA.TabIndex = 2
        Me.btnA.Text = "A"
        Me.btnA.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Todos los productos"
        '
        'chkTodos
        '
        Me.chkTodos.AutoSize = True
        Me.chkTodos.Location = New System.Drawing.Point(124, 20)
        Me.chkTodos.Name = "chkTodos"
        Me.chkTodos.Size = New System.Drawing.Size(15, 14)
        Me.chkTodos.TabIndex = 1
        Me.chkTodos.UseVisualStyleBackColor = True
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.CrystalReportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportViewer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(6, 153)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.ShowCloseButton = False
        Me.CrystalReportViewer1.ShowCopyButton = False
        Me.CrystalReportViewer1.ShowLogo = False
        Me.CrystalReportViewer1.ShowParameterPanelButton = False
        Me.CrystalReportViewer1.ShowRefreshButton = False
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(678, 460)
        Me.CrystalReportViewer1.TabIndex = 1
        '
        'ucRptExistencias
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CrystalReportViewer1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ucRptExistencias"
        Me.Size = New System.Drawing.Size(691, 616)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.cboOrden, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboMarcas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents tbLetraSeleccionada As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkAgruparPorMarca As System.Windows.Forms.CheckBox
    Friend WithEvents btn9 As System.Windows.Forms.Button
    Friend WithEvents btn8 As System.Windows.Forms.Button
    Friend WithEvents btn7 As System.Windows.Forms.Button
    Friend WithEvents btn6 As System.Windows.Forms.Button
    Friend WithEvents btn5 As System.Windows.Forms.Button
    Friend WithEvents btn4 As System.Windows.Forms.Button
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents btn2 As System.Windows.Forms.Button
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents btn0 As System.Windows.Forms.Button
    Friend WithEvents btnZ As System.Windows.Forms.Button
    Friend WithEvents btnY As System.Windows.Forms.Button
    Friend WithEvents btnX As System.Windows.Forms.Button
    Friend WithEvents btnW As System.Windows.Forms.Button
    Friend WithEvents btnV As System.Windows.Forms.Button
    Friend WithEvents btnU As System.Windows.Forms.Button
    Friend WithEvents btnT As System.Windows.Forms.Button
    Friend WithEvents btnS As System.Windows.Forms.Button
    Friend WithEvents btnR As System.Windows.Forms.Button
    Friend WithEvents btnQ As System.Windows.Forms.Button
    Friend WithEvents btnP As System.Windows.Forms.Button
    Friend WithEvents btnO As System.Windows.Forms.Button
    Friend WithEvents btnÑ As System.Windows.Forms.Button
    Friend WithEvents btnN As System.Windows.Forms.Button
    Friend WithEvents btnM As System.Windows.Forms.Button
    Friend WithEvents btnL As System.Windows.Forms.Button
    Friend WithEvents btnK As System.Windows.Forms.Button
    Friend WithEvents btnJ As System.Windows.Forms.Button
    Friend WithEvents btnI As System.Windows.Forms.Button
    Friend WithEvents btnH As System.Windows.Forms.Button
    Friend WithEvents btnG As System.Windows.Forms.Button
    Friend WithEvents btnF As System.Windows.Forms.Button
    Friend WithEvents btnE As System.Windows.Forms.Button
    Friend WithEvents btnD As System.Windows.Forms.Button
    Friend WithEvents btnC As System.Windows.Forms.Button
    Friend WithEvents btnB As System.Windows.Forms.Button
    Friend WithEvents btnA As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkTodos As System.Windows.Forms.CheckBox
    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents cboMarcas As C1.Win.C1List.C1Combo
    Friend WithEvents cboOrden As C1.Win.C1List.C1Combo
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
