<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMANUTENCAO_BIOMETRIA
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMANUTENCAO_BIOMETRIA))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.dgvDIGITAIS_EQUIPAMENTO = New System.Windows.Forms.DataGridView()
        Me.btnLISTAR = New Secullum.ControlsNet.secBOTAO()
        Me.btnAPAGAR_EQUIP = New Secullum.ControlsNet.secBOTAO()
        Me.dgvDIGITAIS_SISTEMA = New System.Windows.Forms.DataGridView()
        Me.btnRECEBER = New Secullum.ControlsNet.secBOTAO()
        Me.btnENVIAR = New Secullum.ControlsNet.secBOTAO()
        Me.btnDESMARCAR_LOCAL = New Secullum.ControlsNet.secFLATBOTAO()
        Me.btnMARCAR_LOCAL = New Secullum.ControlsNet.secFLATBOTAO()
        Me.btnDESMARCAR_EQUIP = New Secullum.ControlsNet.secFLATBOTAO()
        Me.btnMARCAR_EQUIP = New Secullum.ControlsNet.secFLATBOTAO()
        Me.lblT_LOCAL = New System.Windows.Forms.Label()
        Me.lblT_EQUIP = New System.Windows.Forms.Label()
        Me.btnAPAGAR_LOCAL = New Secullum.ControlsNet.secBOTAO()
        Me.pnlCOMUNICANDO = New Secullum.ControlsNet.secPANEL()
        Me.lblINFO = New System.Windows.Forms.Label()
        Me.btnCANCELAR_COMU = New Secullum.ControlsNet.secBOTAO()
        Me.prbCOMUNICANDO = New System.Windows.Forms.ProgressBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDIGITAIS_EQUIPAMENTO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDIGITAIS_SISTEMA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCOMUNICANDO.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(225, 18)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Manutenção de Biometrias"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.iEQUIPS
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'dgvDIGITAIS_EQUIPAMENTO
        '
        Me.dgvDIGITAIS_EQUIPAMENTO.AllowUserToAddRows = False
        Me.dgvDIGITAIS_EQUIPAMENTO.AllowUserToDeleteRows = False
        Me.dgvDIGITAIS_EQUIPAMENTO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDIGITAIS_EQUIPAMENTO.BackgroundColor = System.Drawing.Color.White
        Me.dgvDIGITAIS_EQUIPAMENTO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvDIGITAIS_EQUIPAMENTO.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDIGITAIS_EQUIPAMENTO.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDIGITAIS_EQUIPAMENTO.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDIGITAIS_EQUIPAMENTO.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDIGITAIS_EQUIPAMENTO.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvDIGITAIS_EQUIPAMENTO.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvDIGITAIS_EQUIPAMENTO.Location = New System.Drawing.Point(560, 71)
        Me.dgvDIGITAIS_EQUIPAMENTO.Name = "dgvDIGITAIS_EQUIPAMENTO"
        Me.dgvDIGITAIS_EQUIPAMENTO.ReadOnly = True
        Me.dgvDIGITAIS_EQUIPAMENTO.RowHeadersVisible = False
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvDIGITAIS_EQUIPAMENTO.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvDIGITAIS_EQUIPAMENTO.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDIGITAIS_EQUIPAMENTO.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvDIGITAIS_EQUIPAMENTO.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDIGITAIS_EQUIPAMENTO.Size = New System.Drawing.Size(411, 415)
        Me.dgvDIGITAIS_EQUIPAMENTO.TabIndex = 12
        Me.dgvDIGITAIS_EQUIPAMENTO.TabStop = False
        '
        'btnLISTAR
        '
        Me.btnLISTAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLISTAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLISTAR.Location = New System.Drawing.Point(650, 492)
        Me.btnLISTAR.Name = "btnLISTAR"
        Me.btnLISTAR.Size = New System.Drawing.Size(84, 20)
        Me.btnLISTAR.TabIndex = 3
        Me.btnLISTAR.Text = "Listar"
        Me.btnLISTAR.UseVisualStyleBackColor = True
        '
        'btnAPAGAR_EQUIP
        '
        Me.btnAPAGAR_EQUIP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAPAGAR_EQUIP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAPAGAR_EQUIP.Location = New System.Drawing.Point(740, 492)
        Me.btnAPAGAR_EQUIP.Name = "btnAPAGAR_EQUIP"
        Me.btnAPAGAR_EQUIP.Size = New System.Drawing.Size(84, 20)
        Me.btnAPAGAR_EQUIP.TabIndex = 4
        Me.btnAPAGAR_EQUIP.Text = "Apagar"
        Me.btnAPAGAR_EQUIP.UseVisualStyleBackColor = True
        '
        'dgvDIGITAIS_SISTEMA
        '
        Me.dgvDIGITAIS_SISTEMA.AllowUserToAddRows = False
        Me.dgvDIGITAIS_SISTEMA.AllowUserToDeleteRows = False
        Me.dgvDIGITAIS_SISTEMA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDIGITAIS_SISTEMA.BackgroundColor = System.Drawing.Color.White
        Me.dgvDIGITAIS_SISTEMA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvDIGITAIS_SISTEMA.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDIGITAIS_SISTEMA.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvDIGITAIS_SISTEMA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDIGITAIS_SISTEMA.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDIGITAIS_SISTEMA.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvDIGITAIS_SISTEMA.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvDIGITAIS_SISTEMA.Location = New System.Drawing.Point(12, 71)
        Me.dgvDIGITAIS_SISTEMA.Name = "dgvDIGITAIS_SISTEMA"
        Me.dgvDIGITAIS_SISTEMA.ReadOnly = True
        Me.dgvDIGITAIS_SISTEMA.RowHeadersVisible = False
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvDIGITAIS_SISTEMA.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvDIGITAIS_SISTEMA.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDIGITAIS_SISTEMA.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvDIGITAIS_SISTEMA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDIGITAIS_SISTEMA.Size = New System.Drawing.Size(501, 415)
        Me.dgvDIGITAIS_SISTEMA.TabIndex = 17
        Me.dgvDIGITAIS_SISTEMA.TabStop = False
        '
        'btnRECEBER
        '
        Me.btnRECEBER.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRECEBER.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRECEBER.Location = New System.Drawing.Point(560, 492)
        Me.btnRECEBER.Name = "btnRECEBER"
        Me.btnRECEBER.Size = New System.Drawing.Size(84, 20)
        Me.btnRECEBER.TabIndex = 2
        Me.btnRECEBER.Text = "Receber"
        Me.btnRECEBER.UseVisualStyleBackColor = True
        '
        'btnENVIAR
        '
        Me.btnENVIAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnENVIAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnENVIAR.Location = New System.Drawing.Point(12, 492)
        Me.btnENVIAR.Name = "btnENVIAR"
        Me.btnENVIAR.Size = New System.Drawing.Size(84, 20)
        Me.btnENVIAR.TabIndex = 0
        Me.btnENVIAR.Text = "Enviar"
        Me.btnENVIAR.UseVisualStyleBackColor = True
        '
        'btnDESMARCAR_LOCAL
        '
        Me.btnDESMARCAR_LOCAL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDESMARCAR_LOCAL.BackgroundImage = My.Resources.Resources.desmarcar
        Me.btnDESMARCAR_LOCAL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR_LOCAL.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR_LOCAL.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDESMARCAR_LOCAL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDESMARCAR_LOCAL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR_LOCAL.Location = New System.Drawing.Point(519, 95)
        Me.btnDESMARCAR_LOCAL.Name = "btnDESMARCAR_LOCAL"
        Me.btnDESMARCAR_LOCAL.Size = New System.Drawing.Size(18, 18)
        Me.btnDESMARCAR_LOCAL.TabIndex = 98
        Me.btnDESMARCAR_LOCAL.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnDESMARCAR_LOCAL, "Desmarcar todos")
        Me.btnDESMARCAR_LOCAL.UseVisualStyleBackColor = True
        '
        'btnMARCAR_LOCAL
        '
        Me.btnMARCAR_LOCAL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMARCAR_LOCAL.BackgroundImage = My.Resources.Resources.marcar
        Me.btnMARCAR_LOCAL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR_LOCAL.FlatAppearance.BorderSize = 0
        Me.btnMARCAR_LOCAL.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnMARCAR_LOCAL.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMARCAR_LOCAL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR_LOCAL.Location = New System.Drawing.Point(519, 71)
        Me.btnMARCAR_LOCAL.Name = "btnMARCAR_LOCAL"
        Me.btnMARCAR_LOCAL.Size = New System.Drawing.Size(18, 18)
        Me.btnMARCAR_LOCAL.TabIndex = 97
        Me.btnMARCAR_LOCAL.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnMARCAR_LOCAL, "Marcar todos")
        Me.btnMARCAR_LOCAL.UseVisualStyleBackColor = True
        '
        'btnDESMARCAR_EQUIP
        '
        Me.btnDESMARCAR_EQUIP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDESMARCAR_EQUIP.BackgroundImage = My.Resources.Resources.desmarcar
        Me.btnDESMARCAR_EQUIP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR_EQUIP.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR_EQUIP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDESMARCAR_EQUIP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDESMARCAR_EQUIP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR_EQUIP.Location = New System.Drawing.Point(977, 95)
        Me.btnDESMARCAR_EQUIP.Name = "btnDESMARCAR_EQUIP"
        Me.btnDESMARCAR_EQUIP.Size = New System.Drawing.Size(18, 18)
        Me.btnDESMARCAR_EQUIP.TabIndex = 100
        Me.btnDESMARCAR_EQUIP.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnDESMARCAR_EQUIP, "Desmarcar todos")
        Me.btnDESMARCAR_EQUIP.UseVisualStyleBackColor = True
        '
        'btnMARCAR_EQUIP
        '
        Me.btnMARCAR_EQUIP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMARCAR_EQUIP.BackgroundImage = My.Resources.Resources.marcar
        Me.btnMARCAR_EQUIP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR_EQUIP.FlatAppearance.BorderSize = 0
        Me.btnMARCAR_EQUIP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnMARCAR_EQUIP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMARCAR_EQUIP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR_EQUIP.Location = New System.Drawing.Point(977, 71)
        Me.btnMARCAR_EQUIP.Name = "btnMARCAR_EQUIP"
        Me.btnMARCAR_EQUIP.Size = New System.Drawing.Size(18, 18)
        Me.btnMARCAR_EQUIP.TabIndex = 99
        Me.btnMARCAR_EQUIP.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnMARCAR_EQUIP, "Marcar todos")
        Me.btnMARCAR_EQUIP.UseVisualStyleBackColor = True
        '
        'lblT_LOCAL
        '
        Me.lblT_LOCAL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblT_LOCAL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblT_LOCAL.Location = New System.Drawing.Point(440, 489)
        Me.lblT_LOCAL.Name = "lblT_LOCAL"
        Me.lblT_LOCAL.Size = New System.Drawing.Size(73, 22)
        Me.lblT_LOCAL.TabIndex = 107
        Me.lblT_LOCAL.Text = "0"
        Me.lblT_LOCAL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblT_EQUIP
        '
        Me.lblT_EQUIP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblT_EQUIP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblT_EQUIP.Location = New System.Drawing.Point(898, 489)
        Me.lblT_EQUIP.Name = "lblT_EQUIP"
        Me.lblT_EQUIP.Size = New System.Drawing.Size(73, 22)
        Me.lblT_EQUIP.TabIndex = 106
        Me.lblT_EQUIP.Text = "0"
        Me.lblT_EQUIP.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnAPAGAR_LOCAL
        '
        Me.btnAPAGAR_LOCAL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAPAGAR_LOCAL.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAPAGAR_LOCAL.Location = New System.Drawing.Point(102, 492)
        Me.btnAPAGAR_LOCAL.Name = "btnAPAGAR_LOCAL"
        Me.btnAPAGAR_LOCAL.Size = New System.Drawing.Size(84, 20)
        Me.btnAPAGAR_LOCAL.TabIndex = 1
        Me.btnAPAGAR_LOCAL.Text = "Apagar"
        Me.btnAPAGAR_LOCAL.UseVisualStyleBackColor = True
        '
        'pnlCOMUNICANDO
        '
        Me.pnlCOMUNICANDO.Controls.Add(Me.lblINFO)
        Me.pnlCOMUNICANDO.Controls.Add(Me.btnCANCELAR_COMU)
        Me.pnlCOMUNICANDO.Controls.Add(Me.prbCOMUNICANDO)
        Me.pnlCOMUNICANDO.Location = New System.Drawing.Point(1002, 12)
        Me.pnlCOMUNICANDO.Name = "pnlCOMUNICANDO"
        Me.pnlCOMUNICANDO.Size = New System.Drawing.Size(290, 88)
        Me.pnlCOMUNICANDO.TabIndex = 109
        Me.pnlCOMUNICANDO.Visible = False
        '
        'lblINFO
        '
        Me.lblINFO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblINFO.Location = New System.Drawing.Point(6, 10)
        Me.lblINFO.Name = "lblINFO"
        Me.lblINFO.Size = New System.Drawing.Size(276, 13)
        Me.lblINFO.TabIndex = 81
        Me.lblINFO.Text = "_"
        Me.lblINFO.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnCANCELAR_COMU
        '
        Me.btnCANCELAR_COMU.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR_COMU.Location = New System.Drawing.Point(103, 58)
        Me.btnCANCELAR_COMU.Name = "btnCANCELAR_COMU"
        Me.btnCANCELAR_COMU.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR_COMU.TabIndex = 80
        Me.btnCANCELAR_COMU.Text = "Cancelar"
        Me.btnCANCELAR_COMU.UseVisualStyleBackColor = True
        '
        'prbCOMUNICANDO
        '
        Me.prbCOMUNICANDO.Location = New System.Drawing.Point(21, 32)
        Me.prbCOMUNICANDO.MarqueeAnimationSpeed = 40
        Me.prbCOMUNICANDO.Name = "prbCOMUNICANDO"
        Me.prbCOMUNICANDO.Size = New System.Drawing.Size(246, 18)
        Me.prbCOMUNICANDO.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.prbCOMUNICANDO.TabIndex = 79
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 13)
        Me.Label2.TabIndex = 110
        Me.Label2.Text = "Biometrias do sistema"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(557, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(164, 13)
        Me.Label3.TabIndex = 111
        Me.Label3.Text = "Biometrias do equipamento"
        '
        'frmMANUTENCAO_BIOMETRIA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1008, 524)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.pnlCOMUNICANDO)
        Me.Controls.Add(Me.btnAPAGAR_LOCAL)
        Me.Controls.Add(Me.lblT_LOCAL)
        Me.Controls.Add(Me.btnDESMARCAR_EQUIP)
        Me.Controls.Add(Me.btnMARCAR_EQUIP)
        Me.Controls.Add(Me.btnDESMARCAR_LOCAL)
        Me.Controls.Add(Me.btnMARCAR_LOCAL)
        Me.Controls.Add(Me.btnENVIAR)
        Me.Controls.Add(Me.btnRECEBER)
        Me.Controls.Add(Me.dgvDIGITAIS_SISTEMA)
        Me.Controls.Add(Me.btnAPAGAR_EQUIP)
        Me.Controls.Add(Me.btnLISTAR)
        Me.Controls.Add(Me.dgvDIGITAIS_EQUIPAMENTO)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblT_EQUIP)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1024, 562)
        Me.Name = "frmMANUTENCAO_BIOMETRIA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Manutenção de Biometrias"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDIGITAIS_EQUIPAMENTO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDIGITAIS_SISTEMA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCOMUNICANDO.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents dgvDIGITAIS_EQUIPAMENTO As System.Windows.Forms.DataGridView
    Friend WithEvents btnLISTAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnAPAGAR_EQUIP As Secullum.ControlsNet.secBOTAO
    Friend WithEvents dgvDIGITAIS_SISTEMA As System.Windows.Forms.DataGridView
    Friend WithEvents btnRECEBER As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnENVIAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnDESMARCAR_LOCAL As Secullum.ControlsNet.secFLATBOTAO
    Friend WithEvents btnMARCAR_LOCAL As Secullum.ControlsNet.secFLATBOTAO
    Friend WithEvents btnDESMARCAR_EQUIP As Secullum.ControlsNet.secFLATBOTAO
    Friend WithEvents btnMARCAR_EQUIP As Secullum.ControlsNet.secFLATBOTAO
    Friend WithEvents lblT_LOCAL As System.Windows.Forms.Label
    Friend WithEvents lblT_EQUIP As System.Windows.Forms.Label
    Friend WithEvents btnAPAGAR_LOCAL As Secullum.ControlsNet.secBOTAO
    Friend WithEvents pnlCOMUNICANDO As Secullum.ControlsNet.secPANEL
    Friend WithEvents lblINFO As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR_COMU As Secullum.ControlsNet.secBOTAO
    Friend WithEvents prbCOMUNICANDO As System.Windows.Forms.ProgressBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
