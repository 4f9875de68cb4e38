<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Template_H2554MH
    Inherits GrapeCity.Win.MultiRow.Template

    'Template は、コンポーネント一覧に後処理を実行するために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'コンポーネント デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャはコンポーネント デザイナーで必要です。
    'コンポーネント デザイナーを使用して変更できます。
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Border1 As GrapeCity.Win.MultiRow.Border = New GrapeCity.Win.MultiRow.Border()
        Dim Border21 As GrapeCity.Win.MultiRow.Border
        Dim Border22 As GrapeCity.Win.MultiRow.Border
        Dim Border23 As GrapeCity.Win.MultiRow.Border
        Dim Border24 As GrapeCity.Win.MultiRow.Border
        Dim Border2 As GrapeCity.Win.MultiRow.Border
        Dim Border3 As GrapeCity.Win.MultiRow.Border
        Dim Border4 As GrapeCity.Win.MultiRow.Border
        Dim Border5 As GrapeCity.Win.MultiRow.Border
        Dim Border6 As GrapeCity.Win.MultiRow.Border
        Dim Border7 As GrapeCity.Win.MultiRow.Border
        Dim Border13 As GrapeCity.Win.MultiRow.Border
        Dim Border8 As GrapeCity.Win.MultiRow.Border
        Dim Border9 As GrapeCity.Win.MultiRow.Border
        Dim Border10 As GrapeCity.Win.MultiRow.Border
        Dim Border11 As GrapeCity.Win.MultiRow.Border
        Dim Border12 As GrapeCity.Win.MultiRow.Border
        Dim Border14 As GrapeCity.Win.MultiRow.Border
        Dim Border15 As GrapeCity.Win.MultiRow.Border
        Dim Border16 As GrapeCity.Win.MultiRow.Border
        Dim Border17 As GrapeCity.Win.MultiRow.Border
        Dim Border18 As GrapeCity.Win.MultiRow.Border
        Dim Border19 As GrapeCity.Win.MultiRow.Border
        Dim Border20 As GrapeCity.Win.MultiRow.Border
        Dim CellStyle12 As GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle21 As GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle22 As GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle23 As GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle1 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border2 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle2 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border3 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle3 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border4 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle4 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border5 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle5 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border6 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle6 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border7 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle7 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border8 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle13 As GrapeCity.Win.MultiRow.CellStyle
        Dim CellStyle8 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border9 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle9 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border10 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle10 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border11 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle11 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border12 = New GrapeCity.Win.MultiRow.Border()
        CellStyle12 = New GrapeCity.Win.MultiRow.CellStyle()
        Border13 = New GrapeCity.Win.MultiRow.Border()
        CellStyle13 = New GrapeCity.Win.MultiRow.CellStyle()
        Border14 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle14 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border15 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle15 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border16 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle16 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border17 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle17 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border18 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle18 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border19 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle19 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border20 = New GrapeCity.Win.MultiRow.Border()
        Dim CellStyle20 As GrapeCity.Win.MultiRow.CellStyle = New GrapeCity.Win.MultiRow.CellStyle()
        Border21 = New GrapeCity.Win.MultiRow.Border()
        CellStyle21 = New GrapeCity.Win.MultiRow.CellStyle()
        Border22 = New GrapeCity.Win.MultiRow.Border()
        CellStyle22 = New GrapeCity.Win.MultiRow.CellStyle()
        Border23 = New GrapeCity.Win.MultiRow.Border()
        CellStyle23 = New GrapeCity.Win.MultiRow.CellStyle()
        Border24 = New GrapeCity.Win.MultiRow.Border()
        Me.ColumnHeaderSection1 = New GrapeCity.Win.MultiRow.ColumnHeaderSection()
        Me.ColumnHeaderCell1 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell2 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell3 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell4 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell5 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell6 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell7 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell10 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell20 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell9 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.ColumnHeaderCell12 = New GrapeCity.Win.MultiRow.ColumnHeaderCell()
        Me.KUBN = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.NM = New GrapeCity.Win.MultiRow.LabelCell()
        Me.BUDUMIP_O = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.BUDUMIE_O = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.chkDelete = New GrapeCity.Win.MultiRow.CheckBoxCell()
        Me.RowHeaderCell1 = New GrapeCity.Win.MultiRow.RowHeaderCell()
        Me.CODE = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.KUBNNM = New GrapeCity.Win.MultiRow.LabelCell()
        Me.BUDUMIPKIN_O = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.BUDUMIP_N = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.BUDUMIE_N = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        Me.BUDUMIPKIN_N = New GrapeCity.Win.MultiRow.NumericUpDownCell()
        '
        'Row
        '
        Border1.Outline = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.Black)
        Me.Row.Border = Border1
        Me.Row.Cells.Add(Me.KUBN)
        Me.Row.Cells.Add(Me.NM)
        Me.Row.Cells.Add(Me.BUDUMIP_O)
        Me.Row.Cells.Add(Me.BUDUMIE_O)
        Me.Row.Cells.Add(Me.chkDelete)
        Me.Row.Cells.Add(Me.RowHeaderCell1)
        Me.Row.Cells.Add(Me.CODE)
        Me.Row.Cells.Add(Me.KUBNNM)
        Me.Row.Cells.Add(Me.BUDUMIPKIN_O)
        Me.Row.Cells.Add(Me.BUDUMIP_N)
        Me.Row.Cells.Add(Me.BUDUMIE_N)
        Me.Row.Cells.Add(Me.BUDUMIPKIN_N)
        Me.Row.Height = 40
        Me.Row.Width = 982
        '
        'ColumnHeaderSection1
        '
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell1)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell2)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell3)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell4)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell5)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell6)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell7)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell10)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell20)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell9)
        Me.ColumnHeaderSection1.Cells.Add(Me.ColumnHeaderCell12)
        Me.ColumnHeaderSection1.Height = 48
        Me.ColumnHeaderSection1.Name = "ColumnHeaderSection1"
        Me.ColumnHeaderSection1.Width = 982
        '
        'ColumnHeaderCell1
        '
        Me.ColumnHeaderCell1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell1.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell1.Location = New System.Drawing.Point(31, 0)
        Me.ColumnHeaderCell1.Name = "ColumnHeaderCell1"
        Me.ColumnHeaderCell1.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.Column
        Me.ColumnHeaderCell1.Size = New System.Drawing.Size(60, 48)
        CellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle1.Border = Border2
        CellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle1.ForeColor = System.Drawing.SystemColors.Info
        CellStyle1.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle1.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle1.TextAngle = 0.0!
        CellStyle1.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle1.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle1.TextIndent = 0
        CellStyle1.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell1.Style = CellStyle1
        Me.ColumnHeaderCell1.TabIndex = 0
        Me.ColumnHeaderCell1.Value = "区分"
        '
        'ColumnHeaderCell2
        '
        Me.ColumnHeaderCell2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell2.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell2.Location = New System.Drawing.Point(91, 0)
        Me.ColumnHeaderCell2.Name = "ColumnHeaderCell2"
        Me.ColumnHeaderCell2.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.Column
        Me.ColumnHeaderCell2.Size = New System.Drawing.Size(204, 24)
        CellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle2.Border = Border3
        CellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle2.ForeColor = System.Drawing.SystemColors.Info
        CellStyle2.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle2.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle2.TextAngle = 0.0!
        CellStyle2.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle2.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle2.TextIndent = 0
        CellStyle2.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell2.Style = CellStyle2
        Me.ColumnHeaderCell2.TabIndex = 0
        Me.ColumnHeaderCell2.Value = "コード*"
        '
        'ColumnHeaderCell3
        '
        Me.ColumnHeaderCell3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell3.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell3.Location = New System.Drawing.Point(91, 24)
        Me.ColumnHeaderCell3.Name = "ColumnHeaderCell3"
        Me.ColumnHeaderCell3.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.Column
        Me.ColumnHeaderCell3.Size = New System.Drawing.Size(204, 24)
        CellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle3.Border = Border4
        CellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle3.ForeColor = System.Drawing.SystemColors.Info
        CellStyle3.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle3.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle3.TextAngle = 0.0!
        CellStyle3.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle3.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle3.TextIndent = 0
        CellStyle3.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell3.Style = CellStyle3
        Me.ColumnHeaderCell3.TabIndex = 0
        Me.ColumnHeaderCell3.Value = "名称"
        '
        'ColumnHeaderCell4
        '
        Me.ColumnHeaderCell4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell4.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell4.Location = New System.Drawing.Point(295, 0)
        Me.ColumnHeaderCell4.Name = "ColumnHeaderCell4"
        Me.ColumnHeaderCell4.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.Column
        Me.ColumnHeaderCell4.Size = New System.Drawing.Size(215, 24)
        CellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle4.Border = Border5
        CellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle4.ForeColor = System.Drawing.SystemColors.Info
        CellStyle4.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle4.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle4.TextAngle = 0.0!
        CellStyle4.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle4.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle4.TextIndent = 0
        CellStyle4.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell4.Style = CellStyle4
        Me.ColumnHeaderCell4.TabIndex = 0
        Me.ColumnHeaderCell4.Value = "変更前 ％歩積み"
        '
        'ColumnHeaderCell5
        '
        Me.ColumnHeaderCell5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell5.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell5.Location = New System.Drawing.Point(295, 24)
        Me.ColumnHeaderCell5.Name = "ColumnHeaderCell5"
        Me.ColumnHeaderCell5.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.Column
        Me.ColumnHeaderCell5.Size = New System.Drawing.Size(215, 24)
        CellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle5.Border = Border6
        CellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle5.ForeColor = System.Drawing.Color.Yellow
        CellStyle5.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle5.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle5.TextAngle = 0.0!
        CellStyle5.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle5.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle5.TextIndent = 0
        CellStyle5.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell5.Style = CellStyle5
        Me.ColumnHeaderCell5.TabIndex = 0
        Me.ColumnHeaderCell5.Value = "変更後 ％歩積み"
        '
        'ColumnHeaderCell6
        '
        Me.ColumnHeaderCell6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell6.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell6.Location = New System.Drawing.Point(725, 0)
        Me.ColumnHeaderCell6.Name = "ColumnHeaderCell6"
        Me.ColumnHeaderCell6.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.Column
        Me.ColumnHeaderCell6.Size = New System.Drawing.Size(215, 24)
        CellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle6.Border = Border7
        CellStyle6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle6.ForeColor = System.Drawing.SystemColors.Info
        CellStyle6.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle6.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle6.TextAngle = 0.0!
        CellStyle6.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle6.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle6.TextIndent = 0
        CellStyle6.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell6.Style = CellStyle6
        Me.ColumnHeaderCell6.TabIndex = 0
        Me.ColumnHeaderCell6.Value = "変更前 円歩積み金額"
        '
        'ColumnHeaderCell7
        '
        Me.ColumnHeaderCell7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell7.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell7.Location = New System.Drawing.Point(725, 24)
        Me.ColumnHeaderCell7.Name = "ColumnHeaderCell7"
        Me.ColumnHeaderCell7.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.Column
        Me.ColumnHeaderCell7.Size = New System.Drawing.Size(215, 24)
        CellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle7.Border = Border8
        CellStyle7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle7.ForeColor = System.Drawing.Color.Yellow
        CellStyle7.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle7.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle7.TextAngle = 0.0!
        CellStyle7.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle7.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle7.TextIndent = 0
        CellStyle7.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell7.Style = CellStyle7
        Me.ColumnHeaderCell7.TabIndex = 0
        Me.ColumnHeaderCell7.Value = "変更後 円歩積み金額"
        '
        'ColumnHeaderCell10
        '
        Me.ColumnHeaderCell10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell10.Location = New System.Drawing.Point(940, 0)
        Me.ColumnHeaderCell10.Name = "ColumnHeaderCell10"
        Me.ColumnHeaderCell10.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.Column
        Me.ColumnHeaderCell10.Size = New System.Drawing.Size(42, 48)
        CellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle8.Border = Border9
        CellStyle8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle8.ForeColor = System.Drawing.SystemColors.Info
        CellStyle8.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle8.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle8.TextAngle = 0.0!
        CellStyle8.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle8.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle8.TextIndent = 0
        CellStyle8.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell10.Style = CellStyle8
        Me.ColumnHeaderCell10.TabIndex = 0
        Me.ColumnHeaderCell10.Value = "取消"
        '
        'ColumnHeaderCell20
        '
        Me.ColumnHeaderCell20.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell20.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell20.Location = New System.Drawing.Point(0, 0)
        Me.ColumnHeaderCell20.Name = "ColumnHeaderCell20"
        Me.ColumnHeaderCell20.ResizeMode = GrapeCity.Win.MultiRow.ResizeMode.None
        Me.ColumnHeaderCell20.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.AllRows
        Me.ColumnHeaderCell20.Size = New System.Drawing.Size(31, 48)
        CellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        CellStyle9.Border = Border10
        CellStyle9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        CellStyle9.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle9.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle9.TextAngle = 0.0!
        CellStyle9.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle9.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle9.TextIndent = 0
        CellStyle9.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell20.Style = CellStyle9
        Me.ColumnHeaderCell20.TabIndex = 0
        '
        'ColumnHeaderCell9
        '
        Me.ColumnHeaderCell9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell9.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell9.Location = New System.Drawing.Point(510, 0)
        Me.ColumnHeaderCell9.Name = "ColumnHeaderCell9"
        Me.ColumnHeaderCell9.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.Column
        Me.ColumnHeaderCell9.Size = New System.Drawing.Size(215, 24)
        CellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle10.Border = Border11
        CellStyle10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle10.ForeColor = System.Drawing.SystemColors.Info
        CellStyle10.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle10.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle10.TextAngle = 0.0!
        CellStyle10.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle10.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle10.TextIndent = 0
        CellStyle10.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell9.Style = CellStyle10
        Me.ColumnHeaderCell9.TabIndex = 2
        Me.ColumnHeaderCell9.Value = "変更前 ％歩積み金額"
        '
        'ColumnHeaderCell12
        '
        Me.ColumnHeaderCell12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ColumnHeaderCell12.HoverDirection = GrapeCity.Win.MultiRow.HoverDirection.None
        Me.ColumnHeaderCell12.Location = New System.Drawing.Point(510, 24)
        Me.ColumnHeaderCell12.Name = "ColumnHeaderCell12"
        Me.ColumnHeaderCell12.SelectionMode = GrapeCity.Win.MultiRow.MultiRowSelectionMode.Column
        Me.ColumnHeaderCell12.Size = New System.Drawing.Size(215, 24)
        CellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        CellStyle11.Border = Border12
        CellStyle11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle11.ForeColor = System.Drawing.Color.Yellow
        CellStyle11.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle11.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle11.TextAngle = 0.0!
        CellStyle11.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle11.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle11.TextIndent = 0
        CellStyle11.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.ColumnHeaderCell12.Style = CellStyle11
        Me.ColumnHeaderCell12.TabIndex = 4
        Me.ColumnHeaderCell12.Value = "変更後 ％歩積み金額"
        '
        'KUBN
        '
        Me.KUBN.HighlightText = True
        Me.KUBN.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.KUBN.InterceptArrowKeys = False
        Me.KUBN.Location = New System.Drawing.Point(31, 0)
        Me.KUBN.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.KUBN.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.KUBN.Name = "KUBN"
        Me.KUBN.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.ShowForCurrentCell
        Me.KUBN.ShowSpinButtonInEditState = False
        Me.KUBN.Size = New System.Drawing.Size(60, 20)
        CellStyle12.BackColor = System.Drawing.SystemColors.Window
        Border13.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border13.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border13.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border13.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle12.Border = Border13
        CellStyle12.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle12.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle12.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle12.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Disable
        CellStyle12.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle12.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        Me.KUBN.Style = CellStyle12
        Me.KUBN.TabIndex = 0
        Me.KUBN.Value = 0.0R
        '
        'NM
        '
        Me.NM.Location = New System.Drawing.Point(91, 20)
        Me.NM.Name = "NM"
        Me.NM.Selectable = False
        Me.NM.Size = New System.Drawing.Size(204, 20)
        CellStyle13.BackColor = System.Drawing.SystemColors.Window
        Border14.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border14.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border14.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border14.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle13.Border = Border14
        CellStyle13.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle13.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle13.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleLeft
        CellStyle13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CellStyle13.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Disable
        CellStyle13.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle13.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle13.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle13.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[False]
        Me.NM.Style = CellStyle13
        Me.NM.TabIndex = 2
        Me.NM.TabStop = False
        Me.NM.Value = ""
        '
        'BUDUMIP_O
        '
        Me.BUDUMIP_O.DecimalPlaces = 2
        Me.BUDUMIP_O.HighlightText = True
        Me.BUDUMIP_O.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BUDUMIP_O.InterceptArrowKeys = False
        Me.BUDUMIP_O.Location = New System.Drawing.Point(295, 0)
        Me.BUDUMIP_O.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.BUDUMIP_O.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.BUDUMIP_O.Name = "BUDUMIP_O"
        Me.BUDUMIP_O.Selectable = False
        Me.BUDUMIP_O.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.ShowForCurrentCell
        Me.BUDUMIP_O.ShowSpinButtonInEditState = False
        Me.BUDUMIP_O.Size = New System.Drawing.Size(215, 20)
        CellStyle14.BackColor = System.Drawing.SystemColors.Window
        Border15.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border15.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border15.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border15.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle14.Border = Border15
        CellStyle14.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle14.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CellStyle14.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Disable
        CellStyle14.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle14.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        Me.BUDUMIP_O.Style = CellStyle14
        Me.BUDUMIP_O.TabIndex = 3
        Me.BUDUMIP_O.TabStop = False
        Me.BUDUMIP_O.ThousandsSeparator = True
        Me.BUDUMIP_O.Value = 0.0R
        '
        'BUDUMIE_O
        '
        Me.BUDUMIE_O.HighlightText = True
        Me.BUDUMIE_O.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BUDUMIE_O.InterceptArrowKeys = False
        Me.BUDUMIE_O.Location = New System.Drawing.Point(725, 0)
        Me.BUDUMIE_O.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.BUDUMIE_O.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.BUDUMIE_O.Name = "BUDUMIE_O"
        Me.BUDUMIE_O.Selectable = False
        Me.BUDUMIE_O.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.ShowForCurrentCell
        Me.BUDUMIE_O.ShowSpinButtonInEditState = False
        Me.BUDUMIE_O.Size = New System.Drawing.Size(215, 20)
        CellStyle15.BackColor = System.Drawing.SystemColors.Window
        Border16.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border16.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border16.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border16.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle15.Border = Border16
        CellStyle15.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle15.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle15.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle15.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Disable
        CellStyle15.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle15.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        Me.BUDUMIE_O.Style = CellStyle15
        Me.BUDUMIE_O.TabIndex = 7
        Me.BUDUMIE_O.TabStop = False
        Me.BUDUMIE_O.ThousandsSeparator = True
        Me.BUDUMIE_O.Value = 0.0R
        '
        'chkDelete
        '
        Me.chkDelete.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkDelete.Location = New System.Drawing.Point(940, 0)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.Size = New System.Drawing.Size(42, 40)
        CellStyle16.BackColor = System.Drawing.SystemColors.Window
        Border17.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border17.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border17.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle16.Border = Border17
        CellStyle16.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle16.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CellStyle16.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Disable
        CellStyle16.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle16.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle16.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[False]
        Me.chkDelete.Style = CellStyle16
        Me.chkDelete.TabIndex = 9
        Me.chkDelete.TabStop = False
        Me.chkDelete.Text = ""
        Me.chkDelete.Value = 0.0R
        '
        'RowHeaderCell1
        '
        Me.RowHeaderCell1.Location = New System.Drawing.Point(0, 0)
        Me.RowHeaderCell1.Name = "RowHeaderCell1"
        Me.RowHeaderCell1.ShowIndicator = False
        Me.RowHeaderCell1.Size = New System.Drawing.Size(31, 20)
        CellStyle17.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        CellStyle17.Border = Border18
        CellStyle17.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle17.ForeColor = System.Drawing.SystemColors.ControlText
        CellStyle17.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle17.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleCenter
        CellStyle17.TextAngle = 0.0!
        CellStyle17.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle17.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle17.TextIndent = 0
        CellStyle17.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[True]
        Me.RowHeaderCell1.Style = CellStyle17
        Me.RowHeaderCell1.TabIndex = 0
        Me.RowHeaderCell1.ValueFormat = "%1%"
        '
        'CODE
        '
        Me.CODE.HighlightText = True
        Me.CODE.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.CODE.InterceptArrowKeys = False
        Me.CODE.Location = New System.Drawing.Point(91, 0)
        Me.CODE.Maximum = New Decimal(New Integer() {276447231, 23283, 0, 0})
        Me.CODE.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.CODE.Name = "CODE"
        Me.CODE.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.ShowForCurrentCell
        Me.CODE.ShowSpinButtonInEditState = False
        Me.CODE.Size = New System.Drawing.Size(204, 20)
        CellStyle18.BackColor = System.Drawing.SystemColors.Window
        Border19.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border19.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border19.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border19.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle18.Border = Border19
        CellStyle18.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle18.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle18.ImeMode = System.Windows.Forms.ImeMode.Off
        CellStyle18.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Disable
        CellStyle18.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle18.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        Me.CODE.Style = CellStyle18
        Me.CODE.TabIndex = 1
        Me.CODE.Value = 0.0R
        '
        'KUBNNM
        '
        Me.KUBNNM.Location = New System.Drawing.Point(31, 20)
        Me.KUBNNM.Name = "KUBNNM"
        Me.KUBNNM.Selectable = False
        Me.KUBNNM.Size = New System.Drawing.Size(60, 20)
        CellStyle19.BackColor = System.Drawing.SystemColors.Window
        Border20.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border20.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border20.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border20.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle19.Border = Border20
        CellStyle19.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle19.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle19.ImageAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CellStyle19.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Disable
        CellStyle19.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle19.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        CellStyle19.TextImageRelation = GrapeCity.Win.MultiRow.MultiRowTextImageRelation.ImageBeforeText
        CellStyle19.WordWrap = GrapeCity.Win.MultiRow.MultiRowTriState.[False]
        Me.KUBNNM.Style = CellStyle19
        Me.KUBNNM.TabIndex = 10
        Me.KUBNNM.TabStop = False
        Me.KUBNNM.Value = ""
        '
        'BUDUMIPKIN_O
        '
        Me.BUDUMIPKIN_O.HighlightText = True
        Me.BUDUMIPKIN_O.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BUDUMIPKIN_O.InterceptArrowKeys = False
        Me.BUDUMIPKIN_O.Location = New System.Drawing.Point(510, 0)
        Me.BUDUMIPKIN_O.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.BUDUMIPKIN_O.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.BUDUMIPKIN_O.Name = "BUDUMIPKIN_O"
        Me.BUDUMIPKIN_O.Selectable = False
        Me.BUDUMIPKIN_O.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.ShowForCurrentCell
        Me.BUDUMIPKIN_O.ShowSpinButtonInEditState = False
        Me.BUDUMIPKIN_O.Size = New System.Drawing.Size(215, 20)
        CellStyle20.BackColor = System.Drawing.SystemColors.Window
        Border21.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border21.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border21.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border21.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle20.Border = Border21
        CellStyle20.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle20.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        CellStyle20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CellStyle20.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Disable
        CellStyle20.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle20.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        Me.BUDUMIPKIN_O.Style = CellStyle20
        Me.BUDUMIPKIN_O.TabIndex = 5
        Me.BUDUMIPKIN_O.TabStop = False
        Me.BUDUMIPKIN_O.ThousandsSeparator = True
        Me.BUDUMIPKIN_O.Value = 0.0R
        '
        'BUDUMIP_N
        '
        Me.BUDUMIP_N.DecimalPlaces = 2
        Me.BUDUMIP_N.HighlightText = True
        Me.BUDUMIP_N.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BUDUMIP_N.InterceptArrowKeys = False
        Me.BUDUMIP_N.Location = New System.Drawing.Point(295, 20)
        Me.BUDUMIP_N.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.BUDUMIP_N.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.BUDUMIP_N.Name = "BUDUMIP_N"
        Me.BUDUMIP_N.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.ShowForCurrentCell
        Me.BUDUMIP_N.ShowSpinButtonInEditState = False
        Me.BUDUMIP_N.Size = New System.Drawing.Size(215, 20)
        CellStyle21.BackColor = System.Drawing.SystemColors.Window
        Border22.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border22.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border22.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border22.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle21.Border = Border22
        CellStyle21.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle21.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle21.ForeColor = System.Drawing.Color.Maroon
        CellStyle21.ImeMode = System.Windows.Forms.ImeMode.Disable
        CellStyle21.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Disable
        CellStyle21.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle21.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        Me.BUDUMIP_N.Style = CellStyle21
        Me.BUDUMIP_N.TabIndex = 4
        Me.BUDUMIP_N.ThousandsSeparator = True
        Me.BUDUMIP_N.Value = 0.0R
        '
        'BUDUMIE_N
        '
        Me.BUDUMIE_N.HighlightText = True
        Me.BUDUMIE_N.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BUDUMIE_N.InterceptArrowKeys = False
        Me.BUDUMIE_N.Location = New System.Drawing.Point(725, 20)
        Me.BUDUMIE_N.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.BUDUMIE_N.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.BUDUMIE_N.Name = "BUDUMIE_N"
        Me.BUDUMIE_N.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.ShowForCurrentCell
        Me.BUDUMIE_N.ShowSpinButtonInEditState = False
        Me.BUDUMIE_N.Size = New System.Drawing.Size(215, 20)
        CellStyle22.BackColor = System.Drawing.SystemColors.Window
        Border23.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border23.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border23.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border23.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle22.Border = Border23
        CellStyle22.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle22.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle22.ForeColor = System.Drawing.Color.Maroon
        CellStyle22.ImeMode = System.Windows.Forms.ImeMode.Disable
        CellStyle22.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Disable
        CellStyle22.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle22.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        Me.BUDUMIE_N.Style = CellStyle22
        Me.BUDUMIE_N.TabIndex = 8
        Me.BUDUMIE_N.ThousandsSeparator = True
        Me.BUDUMIE_N.Value = 0.0R
        '
        'BUDUMIPKIN_N
        '
        Me.BUDUMIPKIN_N.HighlightText = True
        Me.BUDUMIPKIN_N.Increment = New Decimal(New Integer() {0, 0, 0, 0})
        Me.BUDUMIPKIN_N.InterceptArrowKeys = False
        Me.BUDUMIPKIN_N.Location = New System.Drawing.Point(510, 20)
        Me.BUDUMIPKIN_N.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.BUDUMIPKIN_N.Minimum = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.BUDUMIPKIN_N.Name = "BUDUMIPKIN_N"
        Me.BUDUMIPKIN_N.Selectable = False
        Me.BUDUMIPKIN_N.ShowSpinButton = GrapeCity.Win.MultiRow.CellButtonVisibility.ShowForCurrentCell
        Me.BUDUMIPKIN_N.ShowSpinButtonInEditState = False
        Me.BUDUMIPKIN_N.Size = New System.Drawing.Size(215, 20)
        CellStyle23.BackColor = System.Drawing.SystemColors.Window
        Border24.Bottom = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border24.Left = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border24.Right = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        Border24.Top = New GrapeCity.Win.MultiRow.Line(GrapeCity.Win.MultiRow.LineStyle.Thin, System.Drawing.Color.LightGray)
        CellStyle23.Border = Border24
        CellStyle23.DisabledForeColor = System.Drawing.SystemColors.GrayText
        CellStyle23.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        CellStyle23.ForeColor = System.Drawing.Color.Maroon
        CellStyle23.ImeMode = System.Windows.Forms.ImeMode.Disable
        CellStyle23.ImeSentenceMode = GrapeCity.Win.MultiRow.ImeSentenceMode.Disable
        CellStyle23.TextAlign = GrapeCity.Win.MultiRow.MultiRowContentAlignment.MiddleRight
        CellStyle23.TextEffect = GrapeCity.Win.MultiRow.TextEffect.Flat
        Me.BUDUMIPKIN_N.Style = CellStyle23
        Me.BUDUMIPKIN_N.TabIndex = 6
        Me.BUDUMIPKIN_N.ThousandsSeparator = True
        Me.BUDUMIPKIN_N.Value = 0.0R
        '
        'Template_H2554MH
        '
        Me.ColumnHeaders.AddRange(New GrapeCity.Win.MultiRow.ColumnHeaderSection() {Me.ColumnHeaderSection1})
        Me.Height = 88
        Me.Width = 982

    End Sub
    Friend WithEvents KUBN As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents NM As GrapeCity.Win.MultiRow.LabelCell
    Friend WithEvents BUDUMIP_O As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents BUDUMIE_O As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents chkDelete As GrapeCity.Win.MultiRow.CheckBoxCell
    Friend WithEvents RowHeaderCell1 As GrapeCity.Win.MultiRow.RowHeaderCell
    Friend WithEvents ColumnHeaderSection1 As GrapeCity.Win.MultiRow.ColumnHeaderSection
    Friend WithEvents ColumnHeaderCell1 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell2 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell3 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell4 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell5 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell6 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell7 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell10 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell20 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents CODE As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents KUBNNM As GrapeCity.Win.MultiRow.LabelCell
    Friend WithEvents BUDUMIPKIN_O As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents ColumnHeaderCell9 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents ColumnHeaderCell12 As GrapeCity.Win.MultiRow.ColumnHeaderCell
    Friend WithEvents BUDUMIP_N As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents BUDUMIE_N As GrapeCity.Win.MultiRow.NumericUpDownCell
    Friend WithEvents BUDUMIPKIN_N As GrapeCity.Win.MultiRow.NumericUpDownCell

End Class
