Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        DataGridViewCellStyle11 = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.مدلسازیToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.تولیدمدلاجزاءمحدودToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.بToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.تحلیلخطاهاToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.تحلیلتنشفشاریبتنToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.یToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.نمایشگزارشToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ذخیرهنقشهToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.راهنماToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.یادداشتهایفنیToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.اعتبارسنجیToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.راهنماینرمافزارToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.وبسایتنرمافزارToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.دربارهToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.دربارهنرمافزارToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.rdoLRFD = New System.Windows.Forms.RadioButton
        Me.rdoASD = New System.Windows.Forms.RadioButton
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.txtFu = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtFy = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtfc = New System.Windows.Forms.TextBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Button6 = New System.Windows.Forms.Button
        Me.btnETABSLoading = New System.Windows.Forms.Button
        Me.btnSAPLoading = New System.Windows.Forms.Button
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.ChkV = New System.Windows.Forms.CheckBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtCombo = New System.Windows.Forms.TextBox
        Me.chkSpecial = New System.Windows.Forms.CheckBox
        Me.txtV2 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtV1 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtM2 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtM1 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtP = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.DataGridLoads = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Joint = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Special = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.M1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.M2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.V1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.V2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.rdoAuto = New System.Windows.Forms.RadioButton
        Me.rdoHandy = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtStiffDist = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.rdoParallelY = New System.Windows.Forms.RadioButton
        Me.rdoParallelX = New System.Windows.Forms.RadioButton
        Me.btnDeleteStiff = New System.Windows.Forms.Button
        Me.btnAddStiff = New System.Windows.Forms.Button
        Me.txthS = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txttS = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.DataGrid1 = New System.Windows.Forms.DataGridView
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.txthBolt = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbBoltDiam = New System.Windows.Forms.ComboBox
        Me.txtBoltNY = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtBoltNX = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtBoltCover = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtHcol = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txttB = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtBY = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtBX = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.MyZed = New ZedGraph.ZedGraphControl
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.btnL = New System.Windows.Forms.Button
        Me.btnR = New System.Windows.Forms.Button
        Me.btnLBot = New System.Windows.Forms.Button
        Me.btnRBot = New System.Windows.Forms.Button
        Me.btnCBot = New System.Windows.Forms.Button
        Me.btnC = New System.Windows.Forms.Button
        Me.btnLTop = New System.Windows.Forms.Button
        Me.btnRTop = New System.Windows.Forms.Button
        Me.btnCTop = New System.Windows.Forms.Button
        Me.rdoNineDeg = New System.Windows.Forms.RadioButton
        Me.rdoZeroDeg = New System.Windows.Forms.RadioButton
        Me.BtnCol = New System.Windows.Forms.Button
        Me.lblColType = New System.Windows.Forms.Label
        Me.txteY = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txteX = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Button3 = New System.Windows.Forms.Button
        Me.PicDXF = New System.Windows.Forms.PictureBox
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.DataGridStiff = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.DataGridBolt = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.DataGridBase = New System.Windows.Forms.DataGridView
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Z1 = New ZedGraph.ZedGraphControl
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.DataGridFp = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.NumRow = New System.Windows.Forms.NumericUpDown
        Me.Label25 = New System.Windows.Forms.Label
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.DataGridLoads, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.PicDXF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        CType(Me.DataGridStiff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox11.SuspendLayout()
        CType(Me.DataGridBolt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        CType(Me.DataGridBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        CType(Me.DataGridFp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumRow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.مدلسازیToolStripMenuItem, Me.بToolStripMenuItem, Me.یToolStripMenuItem, Me.راهنماToolStripMenuItem1, Me.دربارهToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(955, 24)
        Me.MenuStrip1.TabIndex = 30
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'مدلسازیToolStripMenuItem
        '
        Me.مدلسازیToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.تولیدمدلاجزاءمحدودToolStripMenuItem})
        Me.مدلسازیToolStripMenuItem.Name = "مدلسازیToolStripMenuItem"
        Me.مدلسازیToolStripMenuItem.Size = New System.Drawing.Size(69, 20)
        Me.مدلسازیToolStripMenuItem.Text = "مدل سازی"
        '
        'تولیدمدلاجزاءمحدودToolStripMenuItem
        '
        Me.تولیدمدلاجزاءمحدودToolStripMenuItem.Name = "تولیدمدلاجزاءمحدودToolStripMenuItem"
        Me.تولیدمدلاجزاءمحدودToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.تولیدمدلاجزاءمحدودToolStripMenuItem.Text = "تولید مدل اجزاء محدود"
        '
        'بToolStripMenuItem
        '
        Me.بToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.تحلیلخطاهاToolStripMenuItem, Me.تحلیلتنشفشاریبتنToolStripMenuItem})
        Me.بToolStripMenuItem.Name = "بToolStripMenuItem"
        Me.بToolStripMenuItem.Size = New System.Drawing.Size(78, 20)
        Me.بToolStripMenuItem.Text = "نتایج طراحی"
        '
        'تحلیلخطاهاToolStripMenuItem
        '
        Me.تحلیلخطاهاToolStripMenuItem.Name = "تحلیلخطاهاToolStripMenuItem"
        Me.تحلیلخطاهاToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.تحلیلخطاهاToolStripMenuItem.Text = "طراحی ورق ها و انکربولت ها"
        '
        'تحلیلتنشفشاریبتنToolStripMenuItem
        '
        Me.تحلیلتنشفشاریبتنToolStripMenuItem.Name = "تحلیلتنشفشاریبتنToolStripMenuItem"
        Me.تحلیلتنشفشاریبتنToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.تحلیلتنشفشاریبتنToolStripMenuItem.Text = "تحلیل تنش فشاری بتن"
        '
        'یToolStripMenuItem
        '
        Me.یToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.نمایشگزارشToolStripMenuItem, Me.ذخیرهنقشهToolStripMenuItem})
        Me.یToolStripMenuItem.Name = "یToolStripMenuItem"
        Me.یToolStripMenuItem.Size = New System.Drawing.Size(88, 20)
        Me.یToolStripMenuItem.Text = "گزارش و نقشه"
        '
        'نمایشگزارشToolStripMenuItem
        '
        Me.نمایشگزارشToolStripMenuItem.Name = "نمایشگزارشToolStripMenuItem"
        Me.نمایشگزارشToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.نمایشگزارشToolStripMenuItem.Text = "نمایش گزارش"
        '
        'ذخیرهنقشهToolStripMenuItem
        '
        Me.ذخیرهنقشهToolStripMenuItem.Enabled = False
        Me.ذخیرهنقشهToolStripMenuItem.Name = "ذخیرهنقشهToolStripMenuItem"
        Me.ذخیرهنقشهToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.ذخیرهنقشهToolStripMenuItem.Text = "ذخیره نقشه"
        '
        'راهنماToolStripMenuItem1
        '
        Me.راهنماToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.یادداشتهایفنیToolStripMenuItem1, Me.اعتبارسنجیToolStripMenuItem, Me.راهنماینرمافزارToolStripMenuItem1, Me.وبسایتنرمافزارToolStripMenuItem})
        Me.راهنماToolStripMenuItem1.Name = "راهنماToolStripMenuItem1"
        Me.راهنماToolStripMenuItem1.Size = New System.Drawing.Size(48, 20)
        Me.راهنماToolStripMenuItem1.Text = "راهنما"
        '
        'یادداشتهایفنیToolStripMenuItem1
        '
        Me.یادداشتهایفنیToolStripMenuItem1.Name = "یادداشتهایفنیToolStripMenuItem1"
        Me.یادداشتهایفنیToolStripMenuItem1.Size = New System.Drawing.Size(175, 22)
        Me.یادداشتهایفنیToolStripMenuItem1.Text = "یادداشت های فنی"
        '
        'اعتبارسنجیToolStripMenuItem
        '
        Me.اعتبارسنجیToolStripMenuItem.Name = "اعتبارسنجیToolStripMenuItem"
        Me.اعتبارسنجیToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.اعتبارسنجیToolStripMenuItem.Text = "اعتبارسنجی نرم افزار "
        '
        'راهنماینرمافزارToolStripMenuItem1
        '
        Me.راهنماینرمافزارToolStripMenuItem1.Name = "راهنماینرمافزارToolStripMenuItem1"
        Me.راهنماینرمافزارToolStripMenuItem1.Size = New System.Drawing.Size(175, 22)
        Me.راهنماینرمافزارToolStripMenuItem1.Text = "راهنمای نرم افزار"
        '
        'وبسایتنرمافزارToolStripMenuItem
        '
        Me.وبسایتنرمافزارToolStripMenuItem.Name = "وبسایتنرمافزارToolStripMenuItem"
        Me.وبسایتنرمافزارToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.وبسایتنرمافزارToolStripMenuItem.Text = "وب سایت نرم افزار"
        '
        'دربارهToolStripMenuItem1
        '
        Me.دربارهToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.دربارهنرمافزارToolStripMenuItem1})
        Me.دربارهToolStripMenuItem1.Name = "دربارهToolStripMenuItem1"
        Me.دربارهToolStripMenuItem1.Size = New System.Drawing.Size(47, 20)
        Me.دربارهToolStripMenuItem1.Text = "درباره"
        '
        'دربارهنرمافزارToolStripMenuItem1
        '
        Me.دربارهنرمافزارToolStripMenuItem1.Name = "دربارهنرمافزارToolStripMenuItem1"
        Me.دربارهنرمافزارToolStripMenuItem1.Size = New System.Drawing.Size(144, 22)
        Me.دربارهنرمافزارToolStripMenuItem1.Text = "درباره نرم افزار"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.White
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 608)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(955, 22)
        Me.StatusStrip1.TabIndex = 31
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolStripStatusLabel1.ForeColor = System.Drawing.Color.White
        Me.ToolStripStatusLabel1.IsLink = True
        Me.ToolStripStatusLabel1.LinkColor = System.Drawing.Color.White
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.ForeColor = System.Drawing.Color.White
        Me.ToolStripStatusLabel2.IsLink = True
        Me.ToolStripStatusLabel2.LinkColor = System.Drawing.Color.White
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(120, 17)
        Me.ToolStripStatusLabel2.Text = "ToolStripStatusLabel2"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.ForeColor = System.Drawing.Color.White
        Me.ToolStripStatusLabel3.IsLink = True
        Me.ToolStripStatusLabel3.LinkColor = System.Drawing.Color.White
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(120, 17)
        Me.ToolStripStatusLabel3.Text = "ToolStripStatusLabel3"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.ForeColor = System.Drawing.Color.White
        Me.ToolStripStatusLabel4.IsLink = True
        Me.ToolStripStatusLabel4.LinkColor = System.Drawing.Color.White
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(120, 17)
        Me.ToolStripStatusLabel4.Text = "ToolStripStatusLabel4"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.ForeColor = System.Drawing.Color.White
        Me.ToolStripStatusLabel5.IsLink = True
        Me.ToolStripStatusLabel5.LinkColor = System.Drawing.Color.White
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(120, 17)
        Me.ToolStripStatusLabel5.Text = "ToolStripStatusLabel5"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(3, 26)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.RightToLeftLayout = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(948, 578)
        Me.TabControl1.TabIndex = 32
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox12)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(940, 552)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "طراحی اتصال"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.rdoLRFD)
        Me.GroupBox9.Controls.Add(Me.rdoASD)
        Me.GroupBox9.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox9.Location = New System.Drawing.Point(6, 462)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(78, 84)
        Me.GroupBox9.TabIndex = 12
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "نوع طراحی"
        '
        'rdoLRFD
        '
        Me.rdoLRFD.AutoSize = True
        Me.rdoLRFD.Checked = True
        Me.rdoLRFD.ForeColor = System.Drawing.Color.Black
        Me.rdoLRFD.Location = New System.Drawing.Point(19, 43)
        Me.rdoLRFD.Name = "rdoLRFD"
        Me.rdoLRFD.Size = New System.Drawing.Size(50, 17)
        Me.rdoLRFD.TabIndex = 35
        Me.rdoLRFD.TabStop = True
        Me.rdoLRFD.Text = "LRFD"
        Me.rdoLRFD.UseVisualStyleBackColor = True
        '
        'rdoASD
        '
        Me.rdoASD.AutoSize = True
        Me.rdoASD.ForeColor = System.Drawing.Color.Black
        Me.rdoASD.Location = New System.Drawing.Point(24, 20)
        Me.rdoASD.Name = "rdoASD"
        Me.rdoASD.Size = New System.Drawing.Size(45, 17)
        Me.rdoASD.TabIndex = 34
        Me.rdoASD.Text = "ASD"
        Me.rdoASD.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.txtFu)
        Me.GroupBox8.Controls.Add(Me.Label20)
        Me.GroupBox8.Controls.Add(Me.txtFy)
        Me.GroupBox8.Controls.Add(Me.Label19)
        Me.GroupBox8.Controls.Add(Me.Label18)
        Me.GroupBox8.Controls.Add(Me.txtfc)
        Me.GroupBox8.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox8.Location = New System.Drawing.Point(86, 462)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(370, 84)
        Me.GroupBox8.TabIndex = 11
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "تعریف مصالح (N-mm)"
        '
        'txtFu
        '
        Me.txtFu.BackColor = System.Drawing.Color.LightYellow
        Me.txtFu.Location = New System.Drawing.Point(6, 14)
        Me.txtFu.Name = "txtFu"
        Me.txtFu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFu.Size = New System.Drawing.Size(60, 21)
        Me.txtFu.TabIndex = 37
        Me.txtFu.Text = "392.266"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(72, 22)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(81, 13)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "تنش نهایی بولت"
        '
        'txtFy
        '
        Me.txtFy.BackColor = System.Drawing.Color.LightYellow
        Me.txtFy.Location = New System.Drawing.Point(159, 14)
        Me.txtFy.Name = "txtFy"
        Me.txtFy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFy.Size = New System.Drawing.Size(60, 21)
        Me.txtFy.TabIndex = 35
        Me.txtFy.Text = "235.36"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(238, 22)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(122, 13)
        Me.Label19.TabIndex = 34
        Me.Label19.Text = "مقاومت جاری شدن فولاد"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(253, 52)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(101, 13)
        Me.Label18.TabIndex = 33
        Me.Label18.Text = "مقاومت  فشاری بتن"
        '
        'txtfc
        '
        Me.txtfc.BackColor = System.Drawing.Color.LightYellow
        Me.txtfc.Location = New System.Drawing.Point(159, 49)
        Me.txtfc.Name = "txtfc"
        Me.txtfc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtfc.Size = New System.Drawing.Size(60, 21)
        Me.txtfc.TabIndex = 23
        Me.txtfc.Text = "30"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Button6)
        Me.GroupBox6.Controls.Add(Me.btnETABSLoading)
        Me.GroupBox6.Controls.Add(Me.btnSAPLoading)
        Me.GroupBox6.Controls.Add(Me.GroupBox7)
        Me.GroupBox6.Controls.Add(Me.rdoAuto)
        Me.GroupBox6.Controls.Add(Me.rdoHandy)
        Me.GroupBox6.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox6.Location = New System.Drawing.Point(462, 388)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(472, 158)
        Me.GroupBox6.TabIndex = 10
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "تعریف نیروها (kN-m)"
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button6.ForeColor = System.Drawing.Color.DimGray
        Me.Button6.Location = New System.Drawing.Point(334, 121)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(132, 23)
        Me.Button6.TabIndex = 37
        Me.Button6.Text = "ETABS-SAP فراخوانی"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'btnETABSLoading
        '
        Me.btnETABSLoading.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnETABSLoading.ForeColor = System.Drawing.Color.DimGray
        Me.btnETABSLoading.Location = New System.Drawing.Point(334, 93)
        Me.btnETABSLoading.Name = "btnETABSLoading"
        Me.btnETABSLoading.Size = New System.Drawing.Size(132, 23)
        Me.btnETABSLoading.TabIndex = 36
        Me.btnETABSLoading.Text = "فراخوانی از ETABS13-15"
        Me.btnETABSLoading.UseVisualStyleBackColor = False
        Me.btnETABSLoading.Visible = False
        '
        'btnSAPLoading
        '
        Me.btnSAPLoading.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnSAPLoading.ForeColor = System.Drawing.Color.DimGray
        Me.btnSAPLoading.Location = New System.Drawing.Point(334, 65)
        Me.btnSAPLoading.Name = "btnSAPLoading"
        Me.btnSAPLoading.Size = New System.Drawing.Size(132, 23)
        Me.btnSAPLoading.TabIndex = 35
        Me.btnSAPLoading.Text = "فراخوانی از SAP2000"
        Me.btnSAPLoading.UseVisualStyleBackColor = False
        Me.btnSAPLoading.Visible = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.TabControl2)
        Me.GroupBox7.ForeColor = System.Drawing.Color.OrangeRed
        Me.GroupBox7.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(318, 146)
        Me.GroupBox7.TabIndex = 34
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "نوع ورودی"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Location = New System.Drawing.Point(9, 14)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.RightToLeftLayout = True
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(303, 126)
        Me.TabControl2.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.ChkV)
        Me.TabPage3.Controls.Add(Me.Label22)
        Me.TabPage3.Controls.Add(Me.txtCombo)
        Me.TabPage3.Controls.Add(Me.chkSpecial)
        Me.TabPage3.Controls.Add(Me.txtV2)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.txtV1)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.txtM2)
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.txtM1)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.txtP)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(295, 100)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "نیروهای دستی"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'ChkV
        '
        Me.ChkV.AutoSize = True
        Me.ChkV.Checked = True
        Me.ChkV.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkV.ForeColor = System.Drawing.Color.Black
        Me.ChkV.Location = New System.Drawing.Point(185, 69)
        Me.ChkV.Name = "ChkV"
        Me.ChkV.Size = New System.Drawing.Size(94, 17)
        Me.ChkV.TabIndex = 39
        Me.ChkV.Text = "برش لحاظ شود"
        Me.ChkV.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(118, 70)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(54, 13)
        Me.Label22.TabIndex = 38
        Me.Label22.Text = "ترکیب بار"
        '
        'txtCombo
        '
        Me.txtCombo.BackColor = System.Drawing.Color.LightYellow
        Me.txtCombo.Location = New System.Drawing.Point(6, 67)
        Me.txtCombo.Name = "txtCombo"
        Me.txtCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCombo.Size = New System.Drawing.Size(106, 21)
        Me.txtCombo.TabIndex = 37
        Me.txtCombo.Text = "COMBO1"
        '
        'chkSpecial
        '
        Me.chkSpecial.AutoSize = True
        Me.chkSpecial.ForeColor = System.Drawing.Color.Black
        Me.chkSpecial.Location = New System.Drawing.Point(199, 40)
        Me.chkSpecial.Name = "chkSpecial"
        Me.chkSpecial.Size = New System.Drawing.Size(80, 17)
        Me.chkSpecial.TabIndex = 36
        Me.chkSpecial.Text = "تشدید یافته"
        Me.chkSpecial.UseVisualStyleBackColor = True
        '
        'txtV2
        '
        Me.txtV2.BackColor = System.Drawing.Color.LightYellow
        Me.txtV2.Location = New System.Drawing.Point(6, 38)
        Me.txtV2.Name = "txtV2"
        Me.txtV2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtV2.Size = New System.Drawing.Size(60, 21)
        Me.txtV2.TabIndex = 35
        Me.txtV2.Text = "0"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(72, 42)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(21, 13)
        Me.Label16.TabIndex = 34
        Me.Label16.Text = "V2"
        '
        'txtV1
        '
        Me.txtV1.BackColor = System.Drawing.Color.LightYellow
        Me.txtV1.Location = New System.Drawing.Point(109, 38)
        Me.txtV1.Name = "txtV1"
        Me.txtV1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtV1.Size = New System.Drawing.Size(60, 21)
        Me.txtV1.TabIndex = 33
        Me.txtV1.Text = "0"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(175, 42)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(21, 13)
        Me.Label17.TabIndex = 32
        Me.Label17.Text = "V1"
        '
        'txtM2
        '
        Me.txtM2.BackColor = System.Drawing.Color.LightYellow
        Me.txtM2.Location = New System.Drawing.Point(6, 11)
        Me.txtM2.Name = "txtM2"
        Me.txtM2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtM2.Size = New System.Drawing.Size(60, 21)
        Me.txtM2.TabIndex = 31
        Me.txtM2.Text = "0"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(72, 15)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(24, 13)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "M2"
        '
        'txtM1
        '
        Me.txtM1.BackColor = System.Drawing.Color.LightYellow
        Me.txtM1.Location = New System.Drawing.Point(109, 11)
        Me.txtM1.Name = "txtM1"
        Me.txtM1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtM1.Size = New System.Drawing.Size(60, 21)
        Me.txtM1.TabIndex = 29
        Me.txtM1.Text = "0"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(175, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 13)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "M1"
        '
        'txtP
        '
        Me.txtP.BackColor = System.Drawing.Color.LightYellow
        Me.txtP.Location = New System.Drawing.Point(202, 12)
        Me.txtP.Name = "txtP"
        Me.txtP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtP.Size = New System.Drawing.Size(60, 21)
        Me.txtP.TabIndex = 27
        Me.txtP.Text = "0"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(268, 15)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(14, 13)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "P"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.DataGridLoads)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(295, 100)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "نیروهای اتوماتیک"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'DataGridLoads
        '
        Me.DataGridLoads.AllowUserToAddRows = False
        Me.DataGridLoads.AllowUserToDeleteRows = False
        Me.DataGridLoads.AllowUserToResizeRows = False
        Me.DataGridLoads.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridLoads.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridLoads.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridLoads.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridLoads.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.Joint, Me.DataGridViewTextBoxColumn2, Me.Special, Me.DataGridViewTextBoxColumn3, Me.M1, Me.M2, Me.V1, Me.V2})
        Me.DataGridLoads.Location = New System.Drawing.Point(6, 3)
        Me.DataGridLoads.MultiSelect = False
        Me.DataGridLoads.Name = "DataGridLoads"
        Me.DataGridLoads.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DataGridLoads.RowHeadersVisible = False
        Me.DataGridLoads.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridLoads.Size = New System.Drawing.Size(283, 88)
        Me.DataGridLoads.TabIndex = 33
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Crimson
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Maroon
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn1.HeaderText = "شماره"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 45
        '
        'Joint
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Joint.DefaultCellStyle = DataGridViewCellStyle3
        Me.Joint.HeaderText = "گره"
        Me.Joint.Name = "Joint"
        Me.Joint.Width = 40
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn2.HeaderText = "نام ترکیب بار"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 120
        '
        'Special
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.NullValue = False
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Special.DefaultCellStyle = DataGridViewCellStyle5
        Me.Special.HeaderText = "ویژه"
        Me.Special.Name = "Special"
        Me.Special.Width = 40
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn3.HeaderText = "P"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 80
        '
        'M1
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.M1.DefaultCellStyle = DataGridViewCellStyle7
        Me.M1.HeaderText = "M1"
        Me.M1.Name = "M1"
        Me.M1.ReadOnly = True
        '
        'M2
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.M2.DefaultCellStyle = DataGridViewCellStyle8
        Me.M2.HeaderText = "M2"
        Me.M2.Name = "M2"
        Me.M2.ReadOnly = True
        '
        'V1
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.V1.DefaultCellStyle = DataGridViewCellStyle9
        Me.V1.HeaderText = "V1"
        Me.V1.Name = "V1"
        Me.V1.ReadOnly = True
        '
        'V2
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.V2.DefaultCellStyle = DataGridViewCellStyle10
        Me.V2.HeaderText = "V2"
        Me.V2.Name = "V2"
        Me.V2.ReadOnly = True
        '
        'rdoAuto
        '
        Me.rdoAuto.AutoSize = True
        Me.rdoAuto.ForeColor = System.Drawing.Color.Black
        Me.rdoAuto.Location = New System.Drawing.Point(370, 42)
        Me.rdoAuto.Name = "rdoAuto"
        Me.rdoAuto.Size = New System.Drawing.Size(93, 17)
        Me.rdoAuto.TabIndex = 33
        Me.rdoAuto.Text = "نیروی اتوماتیک"
        Me.rdoAuto.UseVisualStyleBackColor = True
        '
        'rdoHandy
        '
        Me.rdoHandy.AutoSize = True
        Me.rdoHandy.Checked = True
        Me.rdoHandy.ForeColor = System.Drawing.Color.Black
        Me.rdoHandy.Location = New System.Drawing.Point(377, 20)
        Me.rdoHandy.Name = "rdoHandy"
        Me.rdoHandy.Size = New System.Drawing.Size(86, 17)
        Me.rdoHandy.TabIndex = 32
        Me.rdoHandy.TabStop = True
        Me.rdoHandy.Text = "نیروی دستی"
        Me.rdoHandy.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Controls.Add(Me.txthS)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.txttS)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.DataGrid1)
        Me.GroupBox4.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox4.Location = New System.Drawing.Point(463, 197)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(472, 192)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "تعریف سخت کننده ها (mm)"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Button1)
        Me.GroupBox5.Controls.Add(Me.txtStiffDist)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.rdoParallelY)
        Me.GroupBox5.Controls.Add(Me.rdoParallelX)
        Me.GroupBox5.Controls.Add(Me.btnDeleteStiff)
        Me.GroupBox5.Controls.Add(Me.btnAddStiff)
        Me.GroupBox5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.OrangeRed
        Me.GroupBox5.Location = New System.Drawing.Point(236, 47)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(224, 133)
        Me.GroupBox5.TabIndex = 30
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "تعریف و اختصاص سخت کننده"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button1.ForeColor = System.Drawing.Color.DimGray
        Me.Button1.Location = New System.Drawing.Point(7, 98)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(127, 23)
        Me.Button1.TabIndex = 36
        Me.Button1.Text = "تعریف محورهای اصلی"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'txtStiffDist
        '
        Me.txtStiffDist.BackColor = System.Drawing.Color.LightYellow
        Me.txtStiffDist.Location = New System.Drawing.Point(89, 51)
        Me.txtStiffDist.Name = "txtStiffDist"
        Me.txtStiffDist.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStiffDist.Size = New System.Drawing.Size(60, 21)
        Me.txtStiffDist.TabIndex = 33
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(155, 54)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 13)
        Me.Label12.TabIndex = 32
        Me.Label12.Text = "فاصله از مبدا"
        '
        'rdoParallelY
        '
        Me.rdoParallelY.AutoSize = True
        Me.rdoParallelY.ForeColor = System.Drawing.Color.Black
        Me.rdoParallelY.Location = New System.Drawing.Point(22, 21)
        Me.rdoParallelY.Name = "rdoParallelY"
        Me.rdoParallelY.Size = New System.Drawing.Size(96, 17)
        Me.rdoParallelY.TabIndex = 31
        Me.rdoParallelY.Text = "موازی با محور Y"
        Me.rdoParallelY.UseVisualStyleBackColor = True
        '
        'rdoParallelX
        '
        Me.rdoParallelX.AutoSize = True
        Me.rdoParallelX.Checked = True
        Me.rdoParallelX.ForeColor = System.Drawing.Color.Black
        Me.rdoParallelX.Location = New System.Drawing.Point(124, 21)
        Me.rdoParallelX.Name = "rdoParallelX"
        Me.rdoParallelX.Size = New System.Drawing.Size(96, 17)
        Me.rdoParallelX.TabIndex = 30
        Me.rdoParallelX.TabStop = True
        Me.rdoParallelX.Text = "موازی با محور X"
        Me.rdoParallelX.UseVisualStyleBackColor = True
        '
        'btnDeleteStiff
        '
        Me.btnDeleteStiff.BackgroundImage = CType(resources.GetObject("btnDeleteStiff.BackgroundImage"), System.Drawing.Image)
        Me.btnDeleteStiff.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDeleteStiff.Enabled = False
        Me.btnDeleteStiff.Location = New System.Drawing.Point(140, 92)
        Me.btnDeleteStiff.Name = "btnDeleteStiff"
        Me.btnDeleteStiff.Size = New System.Drawing.Size(35, 35)
        Me.btnDeleteStiff.TabIndex = 16
        Me.btnDeleteStiff.UseVisualStyleBackColor = True
        '
        'btnAddStiff
        '
        Me.btnAddStiff.BackgroundImage = CType(resources.GetObject("btnAddStiff.BackgroundImage"), System.Drawing.Image)
        Me.btnAddStiff.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAddStiff.Font = New System.Drawing.Font("Tahoma", 4.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddStiff.ForeColor = System.Drawing.Color.DimGray
        Me.btnAddStiff.Location = New System.Drawing.Point(181, 92)
        Me.btnAddStiff.Name = "btnAddStiff"
        Me.btnAddStiff.Size = New System.Drawing.Size(35, 35)
        Me.btnAddStiff.TabIndex = 1
        Me.btnAddStiff.UseVisualStyleBackColor = True
        '
        'txthS
        '
        Me.txthS.BackColor = System.Drawing.Color.LightYellow
        Me.txthS.Location = New System.Drawing.Point(285, 19)
        Me.txthS.Name = "txthS"
        Me.txthS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txthS.Size = New System.Drawing.Size(60, 21)
        Me.txthS.TabIndex = 25
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(351, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(21, 13)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "hS"
        '
        'txttS
        '
        Me.txttS.BackColor = System.Drawing.Color.LightYellow
        Me.txttS.Location = New System.Drawing.Point(378, 20)
        Me.txttS.Name = "txttS"
        Me.txttS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txttS.Size = New System.Drawing.Size(60, 21)
        Me.txttS.TabIndex = 23
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(444, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(19, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "tS"
        '
        'DataGrid1
        '
        Me.DataGrid1.AllowUserToAddRows = False
        Me.DataGrid1.AllowUserToDeleteRows = False
        Me.DataGrid1.AllowUserToResizeRows = False
        Me.DataGrid1.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.DataGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column2, Me.Column3})
        Me.DataGrid1.Location = New System.Drawing.Point(6, 15)
        Me.DataGrid1.MultiSelect = False
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DataGrid1.RowHeadersVisible = False
        Me.DataGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGrid1.Size = New System.Drawing.Size(224, 165)
        Me.DataGrid1.TabIndex = 9
        '
        'Column4
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.Crimson
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.Color.Maroon
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle12
        Me.Column4.HeaderText = "شماره"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Width = 45
        '
        'Column2
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle13
        Me.Column2.HeaderText = "موازی با محور"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 75
        '
        'Column3
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle14
        Me.Column3.HeaderText = "فاصله از مبداء"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 80
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.NumRow)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.txthBolt)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.cmbBoltDiam)
        Me.GroupBox3.Controls.Add(Me.txtBoltNY)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtBoltNX)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtBoltCover)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox3.Location = New System.Drawing.Point(463, 112)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(472, 79)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "تعریف بولت ها (mm)"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(133, 20)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(57, 13)
        Me.Label21.TabIndex = 44
        Me.Label21.Text = "ارتفاع بولت"
        '
        'txthBolt
        '
        Me.txthBolt.BackColor = System.Drawing.Color.LightYellow
        Me.txthBolt.Location = New System.Drawing.Point(67, 17)
        Me.txthBolt.Name = "txthBolt"
        Me.txthBolt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txthBolt.Size = New System.Drawing.Size(60, 21)
        Me.txthBolt.TabIndex = 43
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(272, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 13)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "قطر بولت ها"
        '
        'cmbBoltDiam
        '
        Me.cmbBoltDiam.FormattingEnabled = True
        Me.cmbBoltDiam.Items.AddRange(New Object() {"10", "12", "14", "16", "20", "25", "26", "28", "32"})
        Me.cmbBoltDiam.Location = New System.Drawing.Point(206, 17)
        Me.cmbBoltDiam.Name = "cmbBoltDiam"
        Me.cmbBoltDiam.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbBoltDiam.Size = New System.Drawing.Size(60, 21)
        Me.cmbBoltDiam.TabIndex = 41
        '
        'txtBoltNY
        '
        Me.txtBoltNY.BackColor = System.Drawing.Color.LightYellow
        Me.txtBoltNY.Location = New System.Drawing.Point(206, 41)
        Me.txtBoltNY.Name = "txtBoltNY"
        Me.txtBoltNY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBoltNY.Size = New System.Drawing.Size(60, 21)
        Me.txtBoltNY.TabIndex = 27
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(278, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "تعداد  در  Y"
        '
        'txtBoltNX
        '
        Me.txtBoltNX.BackColor = System.Drawing.Color.LightYellow
        Me.txtBoltNX.Location = New System.Drawing.Point(341, 41)
        Me.txtBoltNX.Name = "txtBoltNX"
        Me.txtBoltNX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBoltNX.Size = New System.Drawing.Size(60, 21)
        Me.txtBoltNX.TabIndex = 25
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(411, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "تعداد در  X"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(406, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "فاصله از لبه"
        '
        'txtBoltCover
        '
        Me.txtBoltCover.BackColor = System.Drawing.Color.LightYellow
        Me.txtBoltCover.Location = New System.Drawing.Point(341, 17)
        Me.txtBoltCover.Name = "txtBoltCover"
        Me.txtBoltCover.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBoltCover.Size = New System.Drawing.Size(60, 21)
        Me.txtBoltCover.TabIndex = 21
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtHcol)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.txttB)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtBY)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtBX)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox2.Location = New System.Drawing.Point(462, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(472, 49)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "تعریف ورق کف (mm)"
        '
        'txtHcol
        '
        Me.txtHcol.BackColor = System.Drawing.Color.LightYellow
        Me.txtHcol.Location = New System.Drawing.Point(101, 19)
        Me.txtHcol.Name = "txtHcol"
        Me.txtHcol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHcol.Size = New System.Drawing.Size(60, 21)
        Me.txtHcol.TabIndex = 25
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(167, 23)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(20, 13)
        Me.Label23.TabIndex = 24
        Me.Label23.Text = "hs"
        '
        'txttB
        '
        Me.txttB.BackColor = System.Drawing.Color.LightYellow
        Me.txttB.Location = New System.Drawing.Point(195, 20)
        Me.txttB.Name = "txttB"
        Me.txttB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txttB.Size = New System.Drawing.Size(60, 21)
        Me.txttB.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(261, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(19, 13)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "tB"
        '
        'txtBY
        '
        Me.txtBY.BackColor = System.Drawing.Color.LightYellow
        Me.txtBY.Location = New System.Drawing.Point(286, 19)
        Me.txtBY.Name = "txtBY"
        Me.txtBY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBY.Size = New System.Drawing.Size(60, 21)
        Me.txtBY.TabIndex = 21
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(352, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "BY"
        '
        'txtBX
        '
        Me.txtBX.BackColor = System.Drawing.Color.LightYellow
        Me.txtBX.Location = New System.Drawing.Point(379, 20)
        Me.txtBX.Name = "txtBX"
        Me.txtBX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBX.Size = New System.Drawing.Size(60, 21)
        Me.txtBX.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(445, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "BX"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.MyZed)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(450, 450)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "نمایش پلان اتصال"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Red
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(382, 20)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(54, 13)
        Me.Label24.TabIndex = 13
        Me.Label24.Text = "نسخه دمو"
        Me.Label24.Visible = False
        '
        'MyZed
        '
        Me.MyZed.Location = New System.Drawing.Point(13, 20)
        Me.MyZed.Name = "MyZed"
        Me.MyZed.ScrollGrace = 0
        Me.MyZed.ScrollMaxX = 0
        Me.MyZed.ScrollMaxY = 0
        Me.MyZed.ScrollMaxY2 = 0
        Me.MyZed.ScrollMinX = 0
        Me.MyZed.ScrollMinY = 0
        Me.MyZed.ScrollMinY2 = 0
        Me.MyZed.Size = New System.Drawing.Size(424, 424)
        Me.MyZed.TabIndex = 0
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.btnL)
        Me.GroupBox12.Controls.Add(Me.btnR)
        Me.GroupBox12.Controls.Add(Me.btnLBot)
        Me.GroupBox12.Controls.Add(Me.btnRBot)
        Me.GroupBox12.Controls.Add(Me.btnCBot)
        Me.GroupBox12.Controls.Add(Me.btnC)
        Me.GroupBox12.Controls.Add(Me.btnLTop)
        Me.GroupBox12.Controls.Add(Me.btnRTop)
        Me.GroupBox12.Controls.Add(Me.btnCTop)
        Me.GroupBox12.Controls.Add(Me.rdoNineDeg)
        Me.GroupBox12.Controls.Add(Me.rdoZeroDeg)
        Me.GroupBox12.Controls.Add(Me.BtnCol)
        Me.GroupBox12.Controls.Add(Me.lblColType)
        Me.GroupBox12.Controls.Add(Me.txteY)
        Me.GroupBox12.Controls.Add(Me.Label6)
        Me.GroupBox12.Controls.Add(Me.txteX)
        Me.GroupBox12.Controls.Add(Me.Label8)
        Me.GroupBox12.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox12.Location = New System.Drawing.Point(463, 55)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(472, 57)
        Me.GroupBox12.TabIndex = 3
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "تعریف ستون (mm)"
        '
        'btnL
        '
        Me.btnL.BackColor = System.Drawing.Color.Gold
        Me.btnL.Location = New System.Drawing.Point(167, 24)
        Me.btnL.Name = "btnL"
        Me.btnL.Size = New System.Drawing.Size(14, 15)
        Me.btnL.TabIndex = 34
        Me.btnL.UseVisualStyleBackColor = False
        '
        'btnR
        '
        Me.btnR.BackColor = System.Drawing.Color.Gold
        Me.btnR.Location = New System.Drawing.Point(212, 23)
        Me.btnR.Name = "btnR"
        Me.btnR.Size = New System.Drawing.Size(14, 15)
        Me.btnR.TabIndex = 33
        Me.btnR.UseVisualStyleBackColor = False
        '
        'btnLBot
        '
        Me.btnLBot.BackColor = System.Drawing.Color.DarkTurquoise
        Me.btnLBot.Location = New System.Drawing.Point(167, 41)
        Me.btnLBot.Name = "btnLBot"
        Me.btnLBot.Size = New System.Drawing.Size(14, 11)
        Me.btnLBot.TabIndex = 32
        Me.btnLBot.UseVisualStyleBackColor = False
        '
        'btnRBot
        '
        Me.btnRBot.BackColor = System.Drawing.Color.DarkTurquoise
        Me.btnRBot.Location = New System.Drawing.Point(212, 41)
        Me.btnRBot.Name = "btnRBot"
        Me.btnRBot.Size = New System.Drawing.Size(14, 11)
        Me.btnRBot.TabIndex = 31
        Me.btnRBot.UseVisualStyleBackColor = False
        '
        'btnCBot
        '
        Me.btnCBot.BackColor = System.Drawing.Color.Gold
        Me.btnCBot.Location = New System.Drawing.Point(185, 41)
        Me.btnCBot.Name = "btnCBot"
        Me.btnCBot.Size = New System.Drawing.Size(23, 11)
        Me.btnCBot.TabIndex = 30
        Me.btnCBot.UseVisualStyleBackColor = False
        '
        'btnC
        '
        Me.btnC.BackColor = System.Drawing.Color.OrangeRed
        Me.btnC.Location = New System.Drawing.Point(186, 23)
        Me.btnC.Name = "btnC"
        Me.btnC.Size = New System.Drawing.Size(22, 15)
        Me.btnC.TabIndex = 29
        Me.btnC.UseVisualStyleBackColor = False
        '
        'btnLTop
        '
        Me.btnLTop.BackColor = System.Drawing.Color.DarkTurquoise
        Me.btnLTop.Location = New System.Drawing.Point(167, 10)
        Me.btnLTop.Name = "btnLTop"
        Me.btnLTop.Size = New System.Drawing.Size(14, 11)
        Me.btnLTop.TabIndex = 28
        Me.btnLTop.UseVisualStyleBackColor = False
        '
        'btnRTop
        '
        Me.btnRTop.BackColor = System.Drawing.Color.DarkTurquoise
        Me.btnRTop.Location = New System.Drawing.Point(212, 10)
        Me.btnRTop.Name = "btnRTop"
        Me.btnRTop.Size = New System.Drawing.Size(14, 11)
        Me.btnRTop.TabIndex = 27
        Me.btnRTop.UseVisualStyleBackColor = False
        '
        'btnCTop
        '
        Me.btnCTop.BackColor = System.Drawing.Color.Gold
        Me.btnCTop.Location = New System.Drawing.Point(185, 10)
        Me.btnCTop.Name = "btnCTop"
        Me.btnCTop.Size = New System.Drawing.Size(23, 11)
        Me.btnCTop.TabIndex = 26
        Me.btnCTop.UseVisualStyleBackColor = False
        '
        'rdoNineDeg
        '
        Me.rdoNineDeg.AutoSize = True
        Me.rdoNineDeg.ForeColor = System.Drawing.Color.Black
        Me.rdoNineDeg.Location = New System.Drawing.Point(80, 34)
        Me.rdoNineDeg.Name = "rdoNineDeg"
        Me.rdoNineDeg.Size = New System.Drawing.Size(63, 17)
        Me.rdoNineDeg.TabIndex = 25
        Me.rdoNineDeg.Text = "نود درجه"
        Me.rdoNineDeg.UseVisualStyleBackColor = True
        '
        'rdoZeroDeg
        '
        Me.rdoZeroDeg.AutoSize = True
        Me.rdoZeroDeg.Checked = True
        Me.rdoZeroDeg.ForeColor = System.Drawing.Color.Black
        Me.rdoZeroDeg.Location = New System.Drawing.Point(73, 11)
        Me.rdoZeroDeg.Name = "rdoZeroDeg"
        Me.rdoZeroDeg.Size = New System.Drawing.Size(70, 17)
        Me.rdoZeroDeg.TabIndex = 24
        Me.rdoZeroDeg.TabStop = True
        Me.rdoZeroDeg.Text = "صفر درجه"
        Me.rdoZeroDeg.UseVisualStyleBackColor = True
        '
        'BtnCol
        '
        Me.BtnCol.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BtnCol.ForeColor = System.Drawing.Color.DimGray
        Me.BtnCol.Location = New System.Drawing.Point(341, 20)
        Me.BtnCol.Name = "BtnCol"
        Me.BtnCol.Size = New System.Drawing.Size(75, 23)
        Me.BtnCol.TabIndex = 23
        Me.BtnCol.Text = "IPB300"
        Me.BtnCol.UseVisualStyleBackColor = False
        '
        'lblColType
        '
        Me.lblColType.AutoSize = True
        Me.lblColType.ForeColor = System.Drawing.Color.Black
        Me.lblColType.Location = New System.Drawing.Point(417, 25)
        Me.lblColType.Name = "lblColType"
        Me.lblColType.Size = New System.Drawing.Size(52, 13)
        Me.lblColType.TabIndex = 22
        Me.lblColType.Text = "نوع ستون"
        '
        'txteY
        '
        Me.txteY.BackColor = System.Drawing.Color.LightYellow
        Me.txteY.Location = New System.Drawing.Point(248, 32)
        Me.txteY.Name = "txteY"
        Me.txteY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txteY.Size = New System.Drawing.Size(60, 21)
        Me.txteY.TabIndex = 21
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(314, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "eY"
        '
        'txteX
        '
        Me.txteX.BackColor = System.Drawing.Color.LightYellow
        Me.txteX.Location = New System.Drawing.Point(248, 9)
        Me.txteX.Name = "txteX"
        Me.txteX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txteX.Size = New System.Drawing.Size(60, 21)
        Me.txteX.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(314, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(21, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "eX"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Controls.Add(Me.PicDXF)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(940, 552)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "مدلسازی"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(794, 15)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(130, 34)
        Me.Button3.TabIndex = 33
        Me.Button3.Text = "تولید مدل اجزاء محدود"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'PicDXF
        '
        Me.PicDXF.BackColor = System.Drawing.SystemColors.WindowFrame
        Me.PicDXF.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PicDXF.Location = New System.Drawing.Point(3, 6)
        Me.PicDXF.Name = "PicDXF"
        Me.PicDXF.Size = New System.Drawing.Size(931, 540)
        Me.PicDXF.TabIndex = 31
        Me.PicDXF.TabStop = False
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox14)
        Me.TabPage5.Controls.Add(Me.GroupBox13)
        Me.TabPage5.Controls.Add(Me.GroupBox11)
        Me.TabPage5.Controls.Add(Me.GroupBox10)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(940, 552)
        Me.TabPage5.TabIndex = 2
        Me.TabPage5.Text = "نتایج تحلیل و طراحی"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Button5)
        Me.GroupBox14.Controls.Add(Me.Button2)
        Me.GroupBox14.Controls.Add(Me.Button4)
        Me.GroupBox14.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox14.Location = New System.Drawing.Point(4, 446)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(342, 87)
        Me.GroupBox14.TabIndex = 14
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "گزارش و نقشه"
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Transparent
        Me.Button5.BackgroundImage = CType(resources.GetObject("Button5.BackgroundImage"), System.Drawing.Image)
        Me.Button5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button5.Enabled = False
        Me.Button5.ForeColor = System.Drawing.Color.Black
        Me.Button5.Location = New System.Drawing.Point(159, 17)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(65, 60)
        Me.Button5.TabIndex = 33
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Location = New System.Drawing.Point(18, 17)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(65, 60)
        Me.Button2.TabIndex = 31
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Transparent
        Me.Button4.BackgroundImage = CType(resources.GetObject("Button4.BackgroundImage"), System.Drawing.Image)
        Me.Button4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button4.Location = New System.Drawing.Point(89, 17)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(64, 60)
        Me.Button4.TabIndex = 32
        Me.Button4.UseVisualStyleBackColor = False
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.DataGridStiff)
        Me.GroupBox13.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox13.Location = New System.Drawing.Point(351, 296)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(584, 237)
        Me.GroupBox13.TabIndex = 13
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "نتایج سخت کننده ها (N-mm)"
        '
        'DataGridStiff
        '
        Me.DataGridStiff.AllowUserToAddRows = False
        Me.DataGridStiff.AllowUserToDeleteRows = False
        Me.DataGridStiff.AllowUserToResizeRows = False
        Me.DataGridStiff.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridStiff.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridStiff.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridStiff.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridStiff.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18})
        Me.DataGridStiff.Location = New System.Drawing.Point(6, 17)
        Me.DataGridStiff.MultiSelect = False
        Me.DataGridStiff.Name = "DataGridStiff"
        Me.DataGridStiff.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DataGridStiff.RowHeadersVisible = False
        Me.DataGridStiff.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridStiff.Size = New System.Drawing.Size(572, 211)
        Me.DataGridStiff.TabIndex = 13
        '
        'DataGridViewTextBoxColumn11
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle16.ForeColor = System.Drawing.Color.DarkGreen
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.Color.Maroon
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewTextBoxColumn11.HeaderText = "ترکیب بار"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn11.Width = 80
        '
        'DataGridViewTextBoxColumn12
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle17.ForeColor = System.Drawing.Color.Crimson
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.Color.Maroon
        Me.DataGridViewTextBoxColumn12.DefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridViewTextBoxColumn12.HeaderText = "نام المان"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn12.Width = 45
        '
        'DataGridViewTextBoxColumn13
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridViewTextBoxColumn13.HeaderText = "نام گره"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn13.Width = 45
        '
        'DataGridViewTextBoxColumn14
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn14.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridViewTextBoxColumn14.HeaderText = "تنش خمشی S11"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn14.Width = 80
        '
        'DataGridViewTextBoxColumn15
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle20.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn15.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridViewTextBoxColumn15.HeaderText = "تنش خمشی S22"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn15.ToolTipText = "S22"
        '
        'DataGridViewTextBoxColumn16
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle21.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn16.DefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridViewTextBoxColumn16.HeaderText = "تنش مجاز"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn17
        '
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle22.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn17.DefaultCellStyle = DataGridViewCellStyle22
        Me.DataGridViewTextBoxColumn17.HeaderText = "نسبت تنش 1"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Width = 50
        '
        'DataGridViewTextBoxColumn18
        '
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle23.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle23.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn18.DefaultCellStyle = DataGridViewCellStyle23
        Me.DataGridViewTextBoxColumn18.HeaderText = "نسبت تنش 2"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.Width = 50
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.DataGridBolt)
        Me.GroupBox11.ForeColor = System.Drawing.Color.Black
        Me.GroupBox11.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(342, 437)
        Me.GroupBox11.TabIndex = 12
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "نتایج بولت ها (N-mm)"
        '
        'DataGridBolt
        '
        Me.DataGridBolt.AllowUserToAddRows = False
        Me.DataGridBolt.AllowUserToDeleteRows = False
        Me.DataGridBolt.AllowUserToResizeRows = False
        Me.DataGridBolt.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridBolt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridBolt.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.DataGridBolt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridBolt.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.Column9})
        Me.DataGridBolt.Location = New System.Drawing.Point(6, 19)
        Me.DataGridBolt.MultiSelect = False
        Me.DataGridBolt.Name = "DataGridBolt"
        Me.DataGridBolt.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DataGridBolt.RowHeadersVisible = False
        Me.DataGridBolt.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridBolt.Size = New System.Drawing.Size(330, 412)
        Me.DataGridBolt.TabIndex = 11
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "ترکیب بار"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 80
        '
        'DataGridViewTextBoxColumn8
        '
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle25.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle25.ForeColor = System.Drawing.Color.Crimson
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.Color.Maroon
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle25
        Me.DataGridViewTextBoxColumn8.HeaderText = "نام بولت"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn8.Width = 45
        '
        'DataGridViewTextBoxColumn9
        '
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle26.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle26
        Me.DataGridViewTextBoxColumn9.HeaderText = "تنش بولت"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn9.Width = 60
        '
        'DataGridViewTextBoxColumn10
        '
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle27
        Me.DataGridViewTextBoxColumn10.HeaderText = "تنش مجاز "
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn10.ToolTipText = "S22"
        Me.DataGridViewTextBoxColumn10.Width = 75
        '
        'Column9
        '
        Me.Column9.HeaderText = "نسبت تنش"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.Width = 50
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.DataGridBase)
        Me.GroupBox10.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox10.Location = New System.Drawing.Point(351, 3)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(584, 287)
        Me.GroupBox10.TabIndex = 11
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "نتایج کف ستون (N-mm)"
        '
        'DataGridBase
        '
        Me.DataGridBase.AllowUserToAddRows = False
        Me.DataGridBase.AllowUserToDeleteRows = False
        Me.DataGridBase.AllowUserToResizeRows = False
        Me.DataGridBase.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridBase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle28.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridBase.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle28
        Me.DataGridBase.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridBase.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column8, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.Column1, Me.Column5, Me.Column6, Me.Column7})
        Me.DataGridBase.Location = New System.Drawing.Point(6, 20)
        Me.DataGridBase.MultiSelect = False
        Me.DataGridBase.Name = "DataGridBase"
        Me.DataGridBase.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DataGridBase.RowHeadersVisible = False
        Me.DataGridBase.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridBase.Size = New System.Drawing.Size(572, 259)
        Me.DataGridBase.TabIndex = 11
        '
        'Column8
        '
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle29.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle29.ForeColor = System.Drawing.Color.DarkGreen
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.Color.Maroon
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle29
        Me.Column8.HeaderText = "ترکیب بار"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column8.Width = 80
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle30.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle30.ForeColor = System.Drawing.Color.Crimson
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.Color.Maroon
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle30
        Me.DataGridViewTextBoxColumn4.HeaderText = "نام المان"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Width = 45
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle31.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle31.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle31
        Me.DataGridViewTextBoxColumn5.HeaderText = "نام گره"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn5.Width = 45
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle32.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle32.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle32.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle32
        Me.DataGridViewTextBoxColumn6.HeaderText = "تنش خمشی S11"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn6.Width = 80
        '
        'Column1
        '
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle33.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle33.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle33.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle33.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle33
        Me.Column1.HeaderText = "تنش خمشی S22"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.ToolTipText = "S22"
        '
        'Column5
        '
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle34.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle34.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle34.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle34.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle34.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle34
        Me.Column5.HeaderText = "تنش مجاز"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle35.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle35.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle35.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle35.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle35.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle35
        Me.Column6.HeaderText = "نسبت تنش 1"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 50
        '
        'Column7
        '
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle36.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle36.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle36.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle36.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle36.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle36
        Me.Column7.HeaderText = "نسبت تنش 2"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 50
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.ListBox1)
        Me.TabPage6.Controls.Add(Me.Z1)
        Me.TabPage6.Controls.Add(Me.GroupBox15)
        Me.TabPage6.Controls.Add(Me.PictureBox1)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(940, 552)
        Me.TabPage6.TabIndex = 3
        Me.TabPage6.Text = "نتایج تحلیل و طراحی"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(233, 462)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(203, 82)
        Me.ListBox1.TabIndex = 15
        '
        'Z1
        '
        Me.Z1.Location = New System.Drawing.Point(6, 26)
        Me.Z1.Name = "Z1"
        Me.Z1.ScrollGrace = 0
        Me.Z1.ScrollMaxX = 0
        Me.Z1.ScrollMaxY = 0
        Me.Z1.ScrollMaxY2 = 0
        Me.Z1.ScrollMinX = 0
        Me.Z1.ScrollMinY = 0
        Me.Z1.ScrollMinY2 = 0
        Me.Z1.Size = New System.Drawing.Size(430, 430)
        Me.Z1.TabIndex = 13
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.DataGridFp)
        Me.GroupBox15.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox15.Location = New System.Drawing.Point(442, 6)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(492, 540)
        Me.GroupBox15.TabIndex = 12
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "نتایج کف ستون (N-mm)"
        '
        'DataGridFp
        '
        Me.DataGridFp.AllowUserToAddRows = False
        Me.DataGridFp.AllowUserToDeleteRows = False
        Me.DataGridFp.AllowUserToResizeRows = False
        Me.DataGridFp.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DataGridFp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle37.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle37.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle37.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle37.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle37.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridFp.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle37
        Me.DataGridFp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridFp.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn20, Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn24, Me.DataGridViewTextBoxColumn25})
        Me.DataGridFp.Location = New System.Drawing.Point(6, 20)
        Me.DataGridFp.MultiSelect = False
        Me.DataGridFp.Name = "DataGridFp"
        Me.DataGridFp.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DataGridFp.RowHeadersVisible = False
        Me.DataGridFp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridFp.Size = New System.Drawing.Size(480, 514)
        Me.DataGridFp.TabIndex = 11
        '
        'DataGridViewTextBoxColumn19
        '
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle38.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle38.ForeColor = System.Drawing.Color.DarkGreen
        DataGridViewCellStyle38.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle38.SelectionForeColor = System.Drawing.Color.Maroon
        Me.DataGridViewTextBoxColumn19.DefaultCellStyle = DataGridViewCellStyle38
        Me.DataGridViewTextBoxColumn19.HeaderText = "ترکیب بار"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn19.Width = 80
        '
        'DataGridViewTextBoxColumn20
        '
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle39.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle39.ForeColor = System.Drawing.Color.Crimson
        DataGridViewCellStyle39.SelectionBackColor = System.Drawing.Color.Gold
        DataGridViewCellStyle39.SelectionForeColor = System.Drawing.Color.Maroon
        Me.DataGridViewTextBoxColumn20.DefaultCellStyle = DataGridViewCellStyle39
        Me.DataGridViewTextBoxColumn20.HeaderText = "نام گره"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        Me.DataGridViewTextBoxColumn20.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn20.Width = 45
        '
        'DataGridViewTextBoxColumn21
        '
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle40.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle40.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle40.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle40.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle40.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn21.DefaultCellStyle = DataGridViewCellStyle40
        Me.DataGridViewTextBoxColumn21.HeaderText = "Rz (KN)"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.ReadOnly = True
        Me.DataGridViewTextBoxColumn21.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn21.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn21.Width = 70
        '
        'DataGridViewTextBoxColumn22
        '
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle41.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle41.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle41.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle41.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn22.DefaultCellStyle = DataGridViewCellStyle41
        Me.DataGridViewTextBoxColumn22.HeaderText = "سطح موثر "
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.ReadOnly = True
        Me.DataGridViewTextBoxColumn22.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn22.Width = 70
        '
        'DataGridViewTextBoxColumn23
        '
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle42.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle42.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle42.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle42.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle42.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn23.DefaultCellStyle = DataGridViewCellStyle42
        Me.DataGridViewTextBoxColumn23.HeaderText = "Fp"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.ReadOnly = True
        Me.DataGridViewTextBoxColumn23.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn23.ToolTipText = "S22"
        Me.DataGridViewTextBoxColumn23.Width = 70
        '
        'DataGridViewTextBoxColumn24
        '
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle43.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle43.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle43.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle43.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle43.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn24.DefaultCellStyle = DataGridViewCellStyle43
        Me.DataGridViewTextBoxColumn24.HeaderText = "FpMax"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.ReadOnly = True
        Me.DataGridViewTextBoxColumn24.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn24.Width = 70
        '
        'DataGridViewTextBoxColumn25
        '
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle44.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle44.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle44.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle44.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle44.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridViewTextBoxColumn25.DefaultCellStyle = DataGridViewCellStyle44
        Me.DataGridViewTextBoxColumn25.HeaderText = "نسبت تنش"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.ReadOnly = True
        Me.DataGridViewTextBoxColumn25.Width = 50
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(6, 472)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(212, 50)
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'NumRow
        '
        Me.NumRow.Location = New System.Drawing.Point(67, 41)
        Me.NumRow.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NumRow.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumRow.Name = "NumRow"
        Me.NumRow.Size = New System.Drawing.Size(60, 21)
        Me.NumRow.TabIndex = 45
        Me.NumRow.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(134, 43)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(55, 13)
        Me.Label25.TabIndex = 46
        Me.Label25.Text = "تعداد ردیف"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(955, 630)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.Text = "Auto-Base V. 1.1.1"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.DataGridLoads, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.PicDXF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        CType(Me.DataGridStiff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox11.ResumeLayout(False)
        CType(Me.DataGridBolt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        CType(Me.DataGridBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        CType(Me.DataGridFp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumRow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
