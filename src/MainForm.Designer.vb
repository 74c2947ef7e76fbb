<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.Lbl_Programm = New System.Windows.Forms.Label()
        Me.Lbl_Programm2 = New System.Windows.Forms.Label()
        Me.TableLayoutLeft = New System.Windows.Forms.TableLayoutPanel()
        Me.Link_Mail = New System.Windows.Forms.LinkLabel()
        Me.Picture_Programm = New System.Windows.Forms.PictureBox()
        Me.Lbl_Hinweise = New System.Windows.Forms.Label()
        Me.Link_Update = New System.Windows.Forms.LinkLabel()
        Me.TableLayoutMain = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayout_Inner = New System.Windows.Forms.TableLayoutPanel()
        Me.Btn_Row11 = New System.Windows.Forms.Button()
        Me.Picture_Info_Row11 = New System.Windows.Forms.PictureBox()
        Me.Lbl_Setting_Row11 = New System.Windows.Forms.Label()
        Me.Lbl_Topic_Row11 = New System.Windows.Forms.Label()
        Me.Picture_Row11 = New System.Windows.Forms.PictureBox()
        Me.Picture_Row10 = New System.Windows.Forms.PictureBox()
        Me.Picture_Row9 = New System.Windows.Forms.PictureBox()
        Me.Lbl_Topic_Row9 = New System.Windows.Forms.Label()
        Me.Lbl_Topic_Row10 = New System.Windows.Forms.Label()
        Me.Lbl_Setting_Row9 = New System.Windows.Forms.Label()
        Me.Lbl_Setting_Row10 = New System.Windows.Forms.Label()
        Me.Picture_Info_Row10 = New System.Windows.Forms.PictureBox()
        Me.Picture_Info_Row9 = New System.Windows.Forms.PictureBox()
        Me.Btn_Row5 = New System.Windows.Forms.Button()
        Me.Btn_Row4 = New System.Windows.Forms.Button()
        Me.Btn_Row3 = New System.Windows.Forms.Button()
        Me.Btn_Row2 = New System.Windows.Forms.Button()
        Me.Picture_Info_Row8 = New System.Windows.Forms.PictureBox()
        Me.Picture_Info_Row7 = New System.Windows.Forms.PictureBox()
        Me.Picture_Info_Row6 = New System.Windows.Forms.PictureBox()
        Me.Picture_Info_Row5 = New System.Windows.Forms.PictureBox()
        Me.Picture_Info_Row4 = New System.Windows.Forms.PictureBox()
        Me.Picture_Info_Row3 = New System.Windows.Forms.PictureBox()
        Me.Picture_Info_Row2 = New System.Windows.Forms.PictureBox()
        Me.Lbl_Setting_Row1 = New System.Windows.Forms.Label()
        Me.Lbl_Setting_Row5 = New System.Windows.Forms.Label()
        Me.Lbl_Setting_Row2 = New System.Windows.Forms.Label()
        Me.Lbl_Setting_Row6 = New System.Windows.Forms.Label()
        Me.Lbl_Setting_Row3 = New System.Windows.Forms.Label()
        Me.Lbl_Setting_Row7 = New System.Windows.Forms.Label()
        Me.Lbl_Setting_Row4 = New System.Windows.Forms.Label()
        Me.Lbl_Setting_Row8 = New System.Windows.Forms.Label()
        Me.Lbl_Topic_Row8 = New System.Windows.Forms.Label()
        Me.Lbl_Topic_Row3 = New System.Windows.Forms.Label()
        Me.Lbl_Topic_Row7 = New System.Windows.Forms.Label()
        Me.Lbl_Topic_Row6 = New System.Windows.Forms.Label()
        Me.Lbl_Topic_Row2 = New System.Windows.Forms.Label()
        Me.Lbl_Topic_Row5 = New System.Windows.Forms.Label()
        Me.Lbl_Topic_Row4 = New System.Windows.Forms.Label()
        Me.Picture_Row8 = New System.Windows.Forms.PictureBox()
        Me.Picture_Row7 = New System.Windows.Forms.PictureBox()
        Me.Picture_Row6 = New System.Windows.Forms.PictureBox()
        Me.Picture_Row2 = New System.Windows.Forms.PictureBox()
        Me.Picture_Row5 = New System.Windows.Forms.PictureBox()
        Me.Picture_Row4 = New System.Windows.Forms.PictureBox()
        Me.Picture_Row3 = New System.Windows.Forms.PictureBox()
        Me.Picture_Row1 = New System.Windows.Forms.PictureBox()
        Me.Lbl_Topic_Row1 = New System.Windows.Forms.Label()
        Me.Btn_Row1 = New System.Windows.Forms.Button()
        Me.Btn_Row6 = New System.Windows.Forms.Button()
        Me.Btn_Row7 = New System.Windows.Forms.Button()
        Me.Btn_Row8 = New System.Windows.Forms.Button()
        Me.Btn_Row10 = New System.Windows.Forms.Button()
        Me.Btn_Row9 = New System.Windows.Forms.Button()
        Me.Picture_Info_Row1 = New System.Windows.Forms.PictureBox()
        Me.Btn_All_Corrections = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Lbl_Windows = New System.Windows.Forms.Label()
        Me.BackgroundWorker_Check = New System.ComponentModel.BackgroundWorker()
        Me.Updateworker = New System.ComponentModel.BackgroundWorker()
        Me.BG_Waiting = New System.ComponentModel.BackgroundWorker()
        Me.TableLayoutLeft.SuspendLayout()
        CType(Me.Picture_Programm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutMain.SuspendLayout()
        Me.TableLayout_Inner.SuspendLayout()
        CType(Me.Picture_Info_Row11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Row11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Row10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Row9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Info_Row10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Info_Row9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Info_Row8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Info_Row7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Info_Row6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Info_Row5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Info_Row4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Info_Row3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Info_Row2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Row8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Row7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Row6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Row2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Row5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Row4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Row3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Row1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture_Info_Row1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Lbl_Programm
        '
        Me.Lbl_Programm.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Lbl_Programm.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Programm.Location = New System.Drawing.Point(8, 41)
        Me.Lbl_Programm.Name = "Lbl_Programm"
        Me.Lbl_Programm.Size = New System.Drawing.Size(104, 15)
        Me.Lbl_Programm.TabIndex = 1
        Me.Lbl_Programm.Text = "JALNEDOR Windows Check"
        Me.Lbl_Programm.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Lbl_Programm2
        '
        Me.Lbl_Programm2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Lbl_Programm2.Location = New System.Drawing.Point(17, 56)
        Me.Lbl_Programm2.Name = "Lbl_Programm2"
        Me.Lbl_Programm2.Size = New System.Drawing.Size(86, 15)
        Me.Lbl_Programm2.TabIndex = 2
        Me.Lbl_Programm2.Text = "V"
        Me.Lbl_Programm2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TableLayoutLeft
        '
        Me.TableLayoutLeft.ColumnCount = 1
        Me.TableLayoutLeft.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutLeft.Controls.Add(Me.Link_Mail, 0, 4)
        Me.TableLayoutLeft.Controls.Add(Me.Picture_Programm, 0, 0)
        Me.TableLayoutLeft.Controls.Add(Me.Lbl_Programm2, 0, 2)
        Me.TableLayoutLeft.Controls.Add(Me.Lbl_Programm, 0, 1)
        Me.TableLayoutLeft.Controls.Add(Me.Lbl_Hinweise, 0, 3)
        Me.TableLayoutLeft.Controls.Add(Me.Link_Update, 0, 5)
        Me.TableLayoutLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutLeft.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutLeft.Name = "TableLayoutLeft"
        Me.TableLayoutLeft.RowCount = 6
        Me.TableLayoutLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.TableLayoutLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 17.0!))
        Me.TableLayoutLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 245.0!))
        Me.TableLayoutLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 270.0!))
        Me.TableLayoutLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutLeft.Size = New System.Drawing.Size(120, 621)
        Me.TableLayoutLeft.TabIndex = 3
        '
        'Link_Mail
        '
        Me.Link_Mail.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Link_Mail.Location = New System.Drawing.Point(30, 318)
        Me.Link_Mail.Name = "Link_Mail"
        Me.Link_Mail.Size = New System.Drawing.Size(60, 47)
        Me.Link_Mail.TabIndex = 6
        Me.Link_Mail.TabStop = True
        Me.Link_Mail.Text = "technik@support.example"
        Me.Link_Mail.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Picture_Programm
        '
        Me.Picture_Programm.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Picture_Programm.Image = My.Resources.Resources.check_321
        Me.Picture_Programm.Location = New System.Drawing.Point(44, 3)
        Me.Picture_Programm.Name = "Picture_Programm"
        Me.Picture_Programm.Size = New System.Drawing.Size(32, 32)
        Me.Picture_Programm.TabIndex = 1
        Me.Picture_Programm.TabStop = False
        '
        'Lbl_Hinweise
        '
        Me.Lbl_Hinweise.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Lbl_Hinweise.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Hinweise.Location = New System.Drawing.Point(3, 190)
        Me.Lbl_Hinweise.Name = "Lbl_Hinweise"
        Me.Lbl_Hinweise.Size = New System.Drawing.Size(114, 128)
        Me.Lbl_Hinweise.TabIndex = 5
        Me.Lbl_Hinweise.Text = "Wichtige Hinweise: Die Benutzung dieses Programms erfolgt auf eigene Gefahr! Anre" &
    "gungen oder Probleme melden Sie bitte an:"
        Me.Lbl_Hinweise.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Link_Update
        '
        Me.Link_Update.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Link_Update.Location = New System.Drawing.Point(15, 588)
        Me.Link_Update.Name = "Link_Update"
        Me.Link_Update.Size = New System.Drawing.Size(90, 25)
        Me.Link_Update.TabIndex = 4
        Me.Link_Update.TabStop = True
        Me.Link_Update.Text = "Update suchen"
        Me.Link_Update.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutMain
        '
        Me.TableLayoutMain.ColumnCount = 1
        Me.TableLayoutMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutMain.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutMain.Controls.Add(Me.TableLayout_Inner, 0, 1)
        Me.TableLayoutMain.Controls.Add(Me.Lbl_Windows, 0, 2)
        Me.TableLayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutMain.Location = New System.Drawing.Point(120, 0)
        Me.TableLayoutMain.Name = "TableLayoutMain"
        Me.TableLayoutMain.RowCount = 3
        Me.TableLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 547.0!))
        Me.TableLayoutMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutMain.Size = New System.Drawing.Size(740, 621)
        Me.TableLayoutMain.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.Font = New System.Drawing.Font("Calibri", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(104, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(532, 35)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Windowseinstellungen auf Empfehlungen prüfen und korrigieren"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayout_Inner
        '
        Me.TableLayout_Inner.ColumnCount = 5
        Me.TableLayout_Inner.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 52.0!))
        Me.TableLayout_Inner.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 213.0!))
        Me.TableLayout_Inner.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 266.0!))
        Me.TableLayout_Inner.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 52.0!))
        Me.TableLayout_Inner.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 158.0!))
        Me.TableLayout_Inner.Controls.Add(Me.Btn_Row11, 4, 10)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Info_Row11, 3, 10)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Setting_Row11, 2, 10)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Topic_Row11, 1, 10)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Row11, 0, 10)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Row10, 0, 9)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Row9, 0, 8)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Topic_Row9, 1, 8)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Topic_Row10, 1, 9)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Setting_Row9, 2, 8)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Setting_Row10, 2, 9)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Info_Row10, 3, 9)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Info_Row9, 3, 8)
        Me.TableLayout_Inner.Controls.Add(Me.Btn_Row5, 4, 4)
        Me.TableLayout_Inner.Controls.Add(Me.Btn_Row4, 4, 3)
        Me.TableLayout_Inner.Controls.Add(Me.Btn_Row3, 4, 2)
        Me.TableLayout_Inner.Controls.Add(Me.Btn_Row2, 4, 1)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Info_Row8, 3, 7)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Info_Row7, 3, 6)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Info_Row6, 3, 5)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Info_Row5, 3, 4)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Info_Row4, 3, 3)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Info_Row3, 3, 2)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Info_Row2, 3, 1)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Setting_Row1, 2, 0)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Setting_Row5, 2, 4)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Setting_Row2, 2, 1)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Setting_Row6, 2, 5)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Setting_Row3, 2, 2)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Setting_Row7, 2, 6)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Setting_Row4, 2, 3)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Setting_Row8, 2, 7)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Topic_Row8, 1, 7)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Topic_Row3, 1, 2)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Topic_Row7, 1, 6)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Topic_Row6, 1, 5)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Topic_Row2, 1, 1)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Topic_Row5, 1, 4)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Topic_Row4, 1, 3)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Row8, 0, 7)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Row7, 0, 6)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Row6, 0, 5)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Row2, 0, 1)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Row5, 0, 4)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Row4, 0, 3)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Row3, 0, 2)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Row1, 0, 0)
        Me.TableLayout_Inner.Controls.Add(Me.Lbl_Topic_Row1, 1, 0)
        Me.TableLayout_Inner.Controls.Add(Me.Btn_Row1, 4, 0)
        Me.TableLayout_Inner.Controls.Add(Me.Btn_Row6, 4, 5)
        Me.TableLayout_Inner.Controls.Add(Me.Btn_Row7, 4, 6)
        Me.TableLayout_Inner.Controls.Add(Me.Btn_Row8, 4, 7)
        Me.TableLayout_Inner.Controls.Add(Me.Btn_Row10, 4, 9)
        Me.TableLayout_Inner.Controls.Add(Me.Btn_Row9, 4, 8)
        Me.TableLayout_Inner.Controls.Add(Me.Picture_Info_Row1, 3, 0)
        Me.TableLayout_Inner.Controls.Add(Me.Btn_All_Corrections, 4, 11)
        Me.TableLayout_Inner.Controls.Add(Me.Button1, 2, 11)
        Me.TableLayout_Inner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayout_Inner.Location = New System.Drawing.Point(3, 43)
        Me.TableLayout_Inner.Name = "TableLayout_Inner"
        Me.TableLayout_Inner.RowCount = 12
        Me.TableLayout_Inner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayout_Inner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayout_Inner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayout_Inner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayout_Inner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayout_Inner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayout_Inner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayout_Inner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayout_Inner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayout_Inner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayout_Inner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayout_Inner.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayout_Inner.Size = New System.Drawing.Size(734, 541)
        Me.TableLayout_Inner.TabIndex = 2
        '
        'Btn_Row11
        '
        Me.Btn_Row11.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_Row11.Image = My.Resources.Resources.correction_32
        Me.Btn_Row11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_Row11.Location = New System.Drawing.Point(606, 454)
        Me.Btn_Row11.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Btn_Row11.Name = "Btn_Row11"
        Me.Btn_Row11.Size = New System.Drawing.Size(112, 36)
        Me.Btn_Row11.TabIndex = 63
        Me.Btn_Row11.Text = "Korrigieren"
        Me.Btn_Row11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_Row11.UseVisualStyleBackColor = True
        Me.Btn_Row11.Visible = False
        '
        'Picture_Info_Row11
        '
        Me.Picture_Info_Row11.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Picture_Info_Row11.BackgroundImage = CType(resources.GetObject("Picture_Info_Row11.BackgroundImage"), System.Drawing.Image)
        Me.Picture_Info_Row11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture_Info_Row11.ErrorImage = CType(resources.GetObject("Picture_Info_Row11.ErrorImage"), System.Drawing.Image)
        Me.Picture_Info_Row11.Location = New System.Drawing.Point(540, 458)
        Me.Picture_Info_Row11.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.Picture_Info_Row11.Name = "Picture_Info_Row11"
        Me.Picture_Info_Row11.Size = New System.Drawing.Size(33, 33)
        Me.Picture_Info_Row11.TabIndex = 62
        Me.Picture_Info_Row11.TabStop = False
        '
        'Lbl_Setting_Row11
        '
        Me.Lbl_Setting_Row11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Setting_Row11.Location = New System.Drawing.Point(268, 450)
        Me.Lbl_Setting_Row11.Name = "Lbl_Setting_Row11"
        Me.Lbl_Setting_Row11.Size = New System.Drawing.Size(260, 45)
        Me.Lbl_Setting_Row11.TabIndex = 61
        Me.Lbl_Setting_Row11.Text = "???"
        Me.Lbl_Setting_Row11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Topic_Row11
        '
        Me.Lbl_Topic_Row11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Topic_Row11.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Topic_Row11.Location = New System.Drawing.Point(55, 450)
        Me.Lbl_Topic_Row11.Name = "Lbl_Topic_Row11"
        Me.Lbl_Topic_Row11.Size = New System.Drawing.Size(207, 45)
        Me.Lbl_Topic_Row11.TabIndex = 60
        Me.Lbl_Topic_Row11.Text = "Word Trust Center (für FQP)"
        Me.Lbl_Topic_Row11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Picture_Row11
        '
        Me.Picture_Row11.BackgroundImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Picture_Row11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture_Row11.ErrorImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row11.Location = New System.Drawing.Point(3, 453)
        Me.Picture_Row11.Name = "Picture_Row11"
        Me.Picture_Row11.Size = New System.Drawing.Size(46, 39)
        Me.Picture_Row11.TabIndex = 59
        Me.Picture_Row11.TabStop = False
        '
        'Picture_Row10
        '
        Me.Picture_Row10.BackgroundImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Picture_Row10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture_Row10.ErrorImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row10.Location = New System.Drawing.Point(3, 408)
        Me.Picture_Row10.Name = "Picture_Row10"
        Me.Picture_Row10.Size = New System.Drawing.Size(46, 39)
        Me.Picture_Row10.TabIndex = 57
        Me.Picture_Row10.TabStop = False
        '
        'Picture_Row9
        '
        Me.Picture_Row9.BackgroundImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Picture_Row9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture_Row9.ErrorImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row9.Location = New System.Drawing.Point(3, 363)
        Me.Picture_Row9.Name = "Picture_Row9"
        Me.Picture_Row9.Size = New System.Drawing.Size(46, 39)
        Me.Picture_Row9.TabIndex = 56
        Me.Picture_Row9.TabStop = False
        '
        'Lbl_Topic_Row9
        '
        Me.Lbl_Topic_Row9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Topic_Row9.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Topic_Row9.Location = New System.Drawing.Point(55, 360)
        Me.Lbl_Topic_Row9.Name = "Lbl_Topic_Row9"
        Me.Lbl_Topic_Row9.Size = New System.Drawing.Size(207, 45)
        Me.Lbl_Topic_Row9.TabIndex = 55
        Me.Lbl_Topic_Row9.Text = "Übermittlung von Windows Updates"
        Me.Lbl_Topic_Row9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Topic_Row10
        '
        Me.Lbl_Topic_Row10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Topic_Row10.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Topic_Row10.Location = New System.Drawing.Point(55, 405)
        Me.Lbl_Topic_Row10.Name = "Lbl_Topic_Row10"
        Me.Lbl_Topic_Row10.Size = New System.Drawing.Size(207, 45)
        Me.Lbl_Topic_Row10.TabIndex = 54
        Me.Lbl_Topic_Row10.Text = "Windows Defender"
        Me.Lbl_Topic_Row10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Setting_Row9
        '
        Me.Lbl_Setting_Row9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Setting_Row9.Location = New System.Drawing.Point(268, 360)
        Me.Lbl_Setting_Row9.Name = "Lbl_Setting_Row9"
        Me.Lbl_Setting_Row9.Size = New System.Drawing.Size(260, 45)
        Me.Lbl_Setting_Row9.TabIndex = 53
        Me.Lbl_Setting_Row9.Text = "???"
        Me.Lbl_Setting_Row9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Setting_Row10
        '
        Me.Lbl_Setting_Row10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Setting_Row10.Location = New System.Drawing.Point(268, 405)
        Me.Lbl_Setting_Row10.Name = "Lbl_Setting_Row10"
        Me.Lbl_Setting_Row10.Size = New System.Drawing.Size(260, 45)
        Me.Lbl_Setting_Row10.TabIndex = 52
        Me.Lbl_Setting_Row10.Text = "???"
        Me.Lbl_Setting_Row10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Picture_Info_Row10
        '
        Me.Picture_Info_Row10.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Picture_Info_Row10.BackgroundImage = CType(resources.GetObject("Picture_Info_Row10.BackgroundImage"), System.Drawing.Image)
        Me.Picture_Info_Row10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture_Info_Row10.ErrorImage = CType(resources.GetObject("Picture_Info_Row10.ErrorImage"), System.Drawing.Image)
        Me.Picture_Info_Row10.Location = New System.Drawing.Point(540, 413)
        Me.Picture_Info_Row10.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.Picture_Info_Row10.Name = "Picture_Info_Row10"
        Me.Picture_Info_Row10.Size = New System.Drawing.Size(33, 33)
        Me.Picture_Info_Row10.TabIndex = 51
        Me.Picture_Info_Row10.TabStop = False
        '
        'Picture_Info_Row9
        '
        Me.Picture_Info_Row9.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Picture_Info_Row9.BackgroundImage = CType(resources.GetObject("Picture_Info_Row9.BackgroundImage"), System.Drawing.Image)
        Me.Picture_Info_Row9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture_Info_Row9.ErrorImage = CType(resources.GetObject("Picture_Info_Row9.ErrorImage"), System.Drawing.Image)
        Me.Picture_Info_Row9.Location = New System.Drawing.Point(540, 368)
        Me.Picture_Info_Row9.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.Picture_Info_Row9.Name = "Picture_Info_Row9"
        Me.Picture_Info_Row9.Size = New System.Drawing.Size(33, 33)
        Me.Picture_Info_Row9.TabIndex = 50
        Me.Picture_Info_Row9.TabStop = False
        '
        'Btn_Row5
        '
        Me.Btn_Row5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_Row5.Image = My.Resources.Resources.correction_32
        Me.Btn_Row5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_Row5.Location = New System.Drawing.Point(606, 184)
        Me.Btn_Row5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Btn_Row5.Name = "Btn_Row5"
        Me.Btn_Row5.Size = New System.Drawing.Size(112, 36)
        Me.Btn_Row5.TabIndex = 43
        Me.Btn_Row5.Text = "Korrigieren"
        Me.Btn_Row5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_Row5.UseVisualStyleBackColor = True
        Me.Btn_Row5.Visible = False
        '
        'Btn_Row4
        '
        Me.Btn_Row4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_Row4.Image = My.Resources.Resources.correction_32
        Me.Btn_Row4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_Row4.Location = New System.Drawing.Point(606, 139)
        Me.Btn_Row4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Btn_Row4.Name = "Btn_Row4"
        Me.Btn_Row4.Size = New System.Drawing.Size(112, 36)
        Me.Btn_Row4.TabIndex = 42
        Me.Btn_Row4.Text = "Korrigieren"
        Me.Btn_Row4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_Row4.UseVisualStyleBackColor = True
        Me.Btn_Row4.Visible = False
        '
        'Btn_Row3
        '
        Me.Btn_Row3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_Row3.Image = My.Resources.Resources.correction_32
        Me.Btn_Row3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_Row3.Location = New System.Drawing.Point(606, 94)
        Me.Btn_Row3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Btn_Row3.Name = "Btn_Row3"
        Me.Btn_Row3.Size = New System.Drawing.Size(112, 36)
        Me.Btn_Row3.TabIndex = 41
        Me.Btn_Row3.Text = "Korrigieren"
        Me.Btn_Row3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_Row3.UseVisualStyleBackColor = True
        Me.Btn_Row3.Visible = False
        '
        'Btn_Row2
        '
        Me.Btn_Row2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_Row2.Image = My.Resources.Resources.correction_32
        Me.Btn_Row2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_Row2.Location = New System.Drawing.Point(606, 49)
        Me.Btn_Row2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Btn_Row2.Name = "Btn_Row2"
        Me.Btn_Row2.Size = New System.Drawing.Size(112, 36)
        Me.Btn_Row2.TabIndex = 40
        Me.Btn_Row2.Text = "Korrigieren"
        Me.Btn_Row2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_Row2.UseVisualStyleBackColor = True
        Me.Btn_Row2.Visible = False
        '
        'Picture_Info_Row8
        '
        Me.Picture_Info_Row8.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Picture_Info_Row8.BackgroundImage = CType(resources.GetObject("Picture_Info_Row8.BackgroundImage"), System.Drawing.Image)
        Me.Picture_Info_Row8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture_Info_Row8.ErrorImage = CType(resources.GetObject("Picture_Info_Row8.ErrorImage"), System.Drawing.Image)
        Me.Picture_Info_Row8.Location = New System.Drawing.Point(540, 323)
        Me.Picture_Info_Row8.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.Picture_Info_Row8.Name = "Picture_Info_Row8"
        Me.Picture_Info_Row8.Size = New System.Drawing.Size(33, 33)
        Me.Picture_Info_Row8.TabIndex = 38
        Me.Picture_Info_Row8.TabStop = False
        '
        'Picture_Info_Row7
        '
        Me.Picture_Info_Row7.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Picture_Info_Row7.BackgroundImage = CType(resources.GetObject("Picture_Info_Row7.BackgroundImage"), System.Drawing.Image)
        Me.Picture_Info_Row7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture_Info_Row7.ErrorImage = CType(resources.GetObject("Picture_Info_Row7.ErrorImage"), System.Drawing.Image)
        Me.Picture_Info_Row7.Location = New System.Drawing.Point(540, 278)
        Me.Picture_Info_Row7.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.Picture_Info_Row7.Name = "Picture_Info_Row7"
        Me.Picture_Info_Row7.Size = New System.Drawing.Size(33, 33)
        Me.Picture_Info_Row7.TabIndex = 36
        Me.Picture_Info_Row7.TabStop = False
        '
        'Picture_Info_Row6
        '
        Me.Picture_Info_Row6.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Picture_Info_Row6.BackgroundImage = CType(resources.GetObject("Picture_Info_Row6.BackgroundImage"), System.Drawing.Image)
        Me.Picture_Info_Row6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture_Info_Row6.ErrorImage = CType(resources.GetObject("Picture_Info_Row6.ErrorImage"), System.Drawing.Image)
        Me.Picture_Info_Row6.Location = New System.Drawing.Point(540, 233)
        Me.Picture_Info_Row6.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.Picture_Info_Row6.Name = "Picture_Info_Row6"
        Me.Picture_Info_Row6.Size = New System.Drawing.Size(33, 33)
        Me.Picture_Info_Row6.TabIndex = 34
        Me.Picture_Info_Row6.TabStop = False
        '
        'Picture_Info_Row5
        '
        Me.Picture_Info_Row5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Picture_Info_Row5.BackgroundImage = CType(resources.GetObject("Picture_Info_Row5.BackgroundImage"), System.Drawing.Image)
        Me.Picture_Info_Row5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture_Info_Row5.ErrorImage = CType(resources.GetObject("Picture_Info_Row5.ErrorImage"), System.Drawing.Image)
        Me.Picture_Info_Row5.Location = New System.Drawing.Point(540, 188)
        Me.Picture_Info_Row5.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.Picture_Info_Row5.Name = "Picture_Info_Row5"
        Me.Picture_Info_Row5.Size = New System.Drawing.Size(33, 33)
        Me.Picture_Info_Row5.TabIndex = 32
        Me.Picture_Info_Row5.TabStop = False
        '
        'Picture_Info_Row4
        '
        Me.Picture_Info_Row4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Picture_Info_Row4.BackgroundImage = CType(resources.GetObject("Picture_Info_Row4.BackgroundImage"), System.Drawing.Image)
        Me.Picture_Info_Row4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture_Info_Row4.ErrorImage = CType(resources.GetObject("Picture_Info_Row4.ErrorImage"), System.Drawing.Image)
        Me.Picture_Info_Row4.Location = New System.Drawing.Point(540, 143)
        Me.Picture_Info_Row4.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.Picture_Info_Row4.Name = "Picture_Info_Row4"
        Me.Picture_Info_Row4.Size = New System.Drawing.Size(33, 33)
        Me.Picture_Info_Row4.TabIndex = 30
        Me.Picture_Info_Row4.TabStop = False
        '
        'Picture_Info_Row3
        '
        Me.Picture_Info_Row3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Picture_Info_Row3.BackgroundImage = CType(resources.GetObject("Picture_Info_Row3.BackgroundImage"), System.Drawing.Image)
        Me.Picture_Info_Row3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture_Info_Row3.ErrorImage = CType(resources.GetObject("Picture_Info_Row3.ErrorImage"), System.Drawing.Image)
        Me.Picture_Info_Row3.Location = New System.Drawing.Point(540, 98)
        Me.Picture_Info_Row3.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.Picture_Info_Row3.Name = "Picture_Info_Row3"
        Me.Picture_Info_Row3.Size = New System.Drawing.Size(33, 33)
        Me.Picture_Info_Row3.TabIndex = 28
        Me.Picture_Info_Row3.TabStop = False
        '
        'Picture_Info_Row2
        '
        Me.Picture_Info_Row2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Picture_Info_Row2.BackgroundImage = My.Resources.Resources.info_32
        Me.Picture_Info_Row2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture_Info_Row2.ErrorImage = CType(resources.GetObject("Picture_Info_Row2.ErrorImage"), System.Drawing.Image)
        Me.Picture_Info_Row2.Location = New System.Drawing.Point(540, 53)
        Me.Picture_Info_Row2.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.Picture_Info_Row2.Name = "Picture_Info_Row2"
        Me.Picture_Info_Row2.Size = New System.Drawing.Size(33, 33)
        Me.Picture_Info_Row2.TabIndex = 26
        Me.Picture_Info_Row2.TabStop = False
        '
        'Lbl_Setting_Row1
        '
        Me.Lbl_Setting_Row1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Setting_Row1.Location = New System.Drawing.Point(268, 0)
        Me.Lbl_Setting_Row1.Name = "Lbl_Setting_Row1"
        Me.Lbl_Setting_Row1.Size = New System.Drawing.Size(260, 45)
        Me.Lbl_Setting_Row1.TabIndex = 23
        Me.Lbl_Setting_Row1.Text = "???"
        Me.Lbl_Setting_Row1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Setting_Row5
        '
        Me.Lbl_Setting_Row5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Setting_Row5.Location = New System.Drawing.Point(268, 180)
        Me.Lbl_Setting_Row5.Name = "Lbl_Setting_Row5"
        Me.Lbl_Setting_Row5.Size = New System.Drawing.Size(260, 45)
        Me.Lbl_Setting_Row5.TabIndex = 22
        Me.Lbl_Setting_Row5.Text = "???"
        Me.Lbl_Setting_Row5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Setting_Row2
        '
        Me.Lbl_Setting_Row2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Setting_Row2.Location = New System.Drawing.Point(268, 45)
        Me.Lbl_Setting_Row2.Name = "Lbl_Setting_Row2"
        Me.Lbl_Setting_Row2.Size = New System.Drawing.Size(260, 45)
        Me.Lbl_Setting_Row2.TabIndex = 21
        Me.Lbl_Setting_Row2.Text = "???"
        Me.Lbl_Setting_Row2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Setting_Row6
        '
        Me.Lbl_Setting_Row6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Setting_Row6.Location = New System.Drawing.Point(268, 225)
        Me.Lbl_Setting_Row6.Name = "Lbl_Setting_Row6"
        Me.Lbl_Setting_Row6.Size = New System.Drawing.Size(260, 45)
        Me.Lbl_Setting_Row6.TabIndex = 20
        Me.Lbl_Setting_Row6.Text = "???"
        Me.Lbl_Setting_Row6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Setting_Row3
        '
        Me.Lbl_Setting_Row3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Setting_Row3.Location = New System.Drawing.Point(268, 90)
        Me.Lbl_Setting_Row3.Name = "Lbl_Setting_Row3"
        Me.Lbl_Setting_Row3.Size = New System.Drawing.Size(260, 45)
        Me.Lbl_Setting_Row3.TabIndex = 19
        Me.Lbl_Setting_Row3.Text = "???"
        Me.Lbl_Setting_Row3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Setting_Row7
        '
        Me.Lbl_Setting_Row7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Setting_Row7.Location = New System.Drawing.Point(268, 270)
        Me.Lbl_Setting_Row7.Name = "Lbl_Setting_Row7"
        Me.Lbl_Setting_Row7.Size = New System.Drawing.Size(260, 45)
        Me.Lbl_Setting_Row7.TabIndex = 18
        Me.Lbl_Setting_Row7.Text = "???"
        Me.Lbl_Setting_Row7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Setting_Row4
        '
        Me.Lbl_Setting_Row4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Setting_Row4.Location = New System.Drawing.Point(268, 135)
        Me.Lbl_Setting_Row4.Name = "Lbl_Setting_Row4"
        Me.Lbl_Setting_Row4.Size = New System.Drawing.Size(260, 45)
        Me.Lbl_Setting_Row4.TabIndex = 17
        Me.Lbl_Setting_Row4.Text = "???"
        Me.Lbl_Setting_Row4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Setting_Row8
        '
        Me.Lbl_Setting_Row8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Setting_Row8.Location = New System.Drawing.Point(268, 315)
        Me.Lbl_Setting_Row8.Name = "Lbl_Setting_Row8"
        Me.Lbl_Setting_Row8.Size = New System.Drawing.Size(260, 45)
        Me.Lbl_Setting_Row8.TabIndex = 16
        Me.Lbl_Setting_Row8.Text = "???"
        Me.Lbl_Setting_Row8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Topic_Row8
        '
        Me.Lbl_Topic_Row8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Topic_Row8.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Topic_Row8.Location = New System.Drawing.Point(55, 315)
        Me.Lbl_Topic_Row8.Name = "Lbl_Topic_Row8"
        Me.Lbl_Topic_Row8.Size = New System.Drawing.Size(207, 45)
        Me.Lbl_Topic_Row8.TabIndex = 15
        Me.Lbl_Topic_Row8.Text = "Standarddrucker"
        Me.Lbl_Topic_Row8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Topic_Row3
        '
        Me.Lbl_Topic_Row3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Topic_Row3.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Topic_Row3.Location = New System.Drawing.Point(55, 90)
        Me.Lbl_Topic_Row3.Name = "Lbl_Topic_Row3"
        Me.Lbl_Topic_Row3.Size = New System.Drawing.Size(207, 45)
        Me.Lbl_Topic_Row3.TabIndex = 14
        Me.Lbl_Topic_Row3.Text = "Ruhezustand"
        Me.Lbl_Topic_Row3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Topic_Row7
        '
        Me.Lbl_Topic_Row7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Topic_Row7.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Topic_Row7.Location = New System.Drawing.Point(55, 270)
        Me.Lbl_Topic_Row7.Name = "Lbl_Topic_Row7"
        Me.Lbl_Topic_Row7.Size = New System.Drawing.Size(207, 45)
        Me.Lbl_Topic_Row7.TabIndex = 13
        Me.Lbl_Topic_Row7.Text = "Interneteinstellungen"
        Me.Lbl_Topic_Row7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Topic_Row6
        '
        Me.Lbl_Topic_Row6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Topic_Row6.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Topic_Row6.Location = New System.Drawing.Point(55, 225)
        Me.Lbl_Topic_Row6.Name = "Lbl_Topic_Row6"
        Me.Lbl_Topic_Row6.Size = New System.Drawing.Size(207, 45)
        Me.Lbl_Topic_Row6.TabIndex = 12
        Me.Lbl_Topic_Row6.Text = "Offlinedateien"
        Me.Lbl_Topic_Row6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Topic_Row2
        '
        Me.Lbl_Topic_Row2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Topic_Row2.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Topic_Row2.Location = New System.Drawing.Point(55, 45)
        Me.Lbl_Topic_Row2.Name = "Lbl_Topic_Row2"
        Me.Lbl_Topic_Row2.Size = New System.Drawing.Size(207, 45)
        Me.Lbl_Topic_Row2.TabIndex = 11
        Me.Lbl_Topic_Row2.Text = "virtueller Arbeitsspeicher"
        Me.Lbl_Topic_Row2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Topic_Row5
        '
        Me.Lbl_Topic_Row5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Topic_Row5.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Topic_Row5.Location = New System.Drawing.Point(55, 180)
        Me.Lbl_Topic_Row5.Name = "Lbl_Topic_Row5"
        Me.Lbl_Topic_Row5.Size = New System.Drawing.Size(207, 45)
        Me.Lbl_Topic_Row5.TabIndex = 10
        Me.Lbl_Topic_Row5.Text = "Energiesparmodus (AC)"
        Me.Lbl_Topic_Row5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_Topic_Row4
        '
        Me.Lbl_Topic_Row4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Topic_Row4.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Topic_Row4.Location = New System.Drawing.Point(55, 135)
        Me.Lbl_Topic_Row4.Name = "Lbl_Topic_Row4"
        Me.Lbl_Topic_Row4.Size = New System.Drawing.Size(207, 45)
        Me.Lbl_Topic_Row4.TabIndex = 9
        Me.Lbl_Topic_Row4.Text = "Prozessorleistung"
        Me.Lbl_Topic_Row4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Picture_Row8
        '
        Me.Picture_Row8.BackgroundImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Picture_Row8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture_Row8.ErrorImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row8.Location = New System.Drawing.Point(3, 318)
        Me.Picture_Row8.Name = "Picture_Row8"
        Me.Picture_Row8.Size = New System.Drawing.Size(46, 39)
        Me.Picture_Row8.TabIndex = 7
        Me.Picture_Row8.TabStop = False
        '
        'Picture_Row7
        '
        Me.Picture_Row7.BackgroundImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Picture_Row7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture_Row7.ErrorImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row7.Location = New System.Drawing.Point(3, 273)
        Me.Picture_Row7.Name = "Picture_Row7"
        Me.Picture_Row7.Size = New System.Drawing.Size(46, 39)
        Me.Picture_Row7.TabIndex = 6
        Me.Picture_Row7.TabStop = False
        '
        'Picture_Row6
        '
        Me.Picture_Row6.BackgroundImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Picture_Row6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture_Row6.ErrorImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row6.Location = New System.Drawing.Point(3, 228)
        Me.Picture_Row6.Name = "Picture_Row6"
        Me.Picture_Row6.Size = New System.Drawing.Size(46, 39)
        Me.Picture_Row6.TabIndex = 5
        Me.Picture_Row6.TabStop = False
        '
        'Picture_Row2
        '
        Me.Picture_Row2.BackgroundImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Picture_Row2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture_Row2.ErrorImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row2.Location = New System.Drawing.Point(3, 48)
        Me.Picture_Row2.Name = "Picture_Row2"
        Me.Picture_Row2.Size = New System.Drawing.Size(46, 39)
        Me.Picture_Row2.TabIndex = 4
        Me.Picture_Row2.TabStop = False
        '
        'Picture_Row5
        '
        Me.Picture_Row5.BackgroundImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Picture_Row5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture_Row5.ErrorImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row5.Location = New System.Drawing.Point(3, 183)
        Me.Picture_Row5.Name = "Picture_Row5"
        Me.Picture_Row5.Size = New System.Drawing.Size(46, 39)
        Me.Picture_Row5.TabIndex = 3
        Me.Picture_Row5.TabStop = False
        '
        'Picture_Row4
        '
        Me.Picture_Row4.BackgroundImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Picture_Row4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture_Row4.ErrorImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row4.Location = New System.Drawing.Point(3, 138)
        Me.Picture_Row4.Name = "Picture_Row4"
        Me.Picture_Row4.Size = New System.Drawing.Size(46, 39)
        Me.Picture_Row4.TabIndex = 2
        Me.Picture_Row4.TabStop = False
        '
        'Picture_Row3
        '
        Me.Picture_Row3.BackgroundImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Picture_Row3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture_Row3.ErrorImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row3.Location = New System.Drawing.Point(3, 93)
        Me.Picture_Row3.Name = "Picture_Row3"
        Me.Picture_Row3.Size = New System.Drawing.Size(46, 39)
        Me.Picture_Row3.TabIndex = 1
        Me.Picture_Row3.TabStop = False
        '
        'Picture_Row1
        '
        Me.Picture_Row1.BackgroundImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Picture_Row1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture_Row1.ErrorImage = My.Resources.Resources.yellow_dot_50
        Me.Picture_Row1.Location = New System.Drawing.Point(3, 3)
        Me.Picture_Row1.Name = "Picture_Row1"
        Me.Picture_Row1.Size = New System.Drawing.Size(46, 39)
        Me.Picture_Row1.TabIndex = 0
        Me.Picture_Row1.TabStop = False
        '
        'Lbl_Topic_Row1
        '
        Me.Lbl_Topic_Row1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Lbl_Topic_Row1.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Topic_Row1.Location = New System.Drawing.Point(55, 0)
        Me.Lbl_Topic_Row1.Name = "Lbl_Topic_Row1"
        Me.Lbl_Topic_Row1.Size = New System.Drawing.Size(207, 45)
        Me.Lbl_Topic_Row1.TabIndex = 8
        Me.Lbl_Topic_Row1.Text = "IPv6"
        Me.Lbl_Topic_Row1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Btn_Row1
        '
        Me.Btn_Row1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_Row1.Image = My.Resources.Resources.correction_32
        Me.Btn_Row1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_Row1.Location = New System.Drawing.Point(606, 4)
        Me.Btn_Row1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Btn_Row1.Name = "Btn_Row1"
        Me.Btn_Row1.Size = New System.Drawing.Size(112, 36)
        Me.Btn_Row1.TabIndex = 39
        Me.Btn_Row1.Text = "Korrigieren"
        Me.Btn_Row1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_Row1.UseVisualStyleBackColor = True
        Me.Btn_Row1.Visible = False
        '
        'Btn_Row6
        '
        Me.Btn_Row6.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_Row6.Image = My.Resources.Resources.correction_32
        Me.Btn_Row6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_Row6.Location = New System.Drawing.Point(606, 229)
        Me.Btn_Row6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Btn_Row6.Name = "Btn_Row6"
        Me.Btn_Row6.Size = New System.Drawing.Size(112, 36)
        Me.Btn_Row6.TabIndex = 44
        Me.Btn_Row6.Text = "Korrigieren"
        Me.Btn_Row6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_Row6.UseVisualStyleBackColor = True
        Me.Btn_Row6.Visible = False
        '
        'Btn_Row7
        '
        Me.Btn_Row7.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_Row7.Image = My.Resources.Resources.correction_32
        Me.Btn_Row7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_Row7.Location = New System.Drawing.Point(606, 274)
        Me.Btn_Row7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Btn_Row7.Name = "Btn_Row7"
        Me.Btn_Row7.Size = New System.Drawing.Size(112, 36)
        Me.Btn_Row7.TabIndex = 45
        Me.Btn_Row7.Text = "Korrigieren"
        Me.Btn_Row7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_Row7.UseVisualStyleBackColor = True
        Me.Btn_Row7.Visible = False
        '
        'Btn_Row8
        '
        Me.Btn_Row8.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_Row8.Image = My.Resources.Resources.correction_32
        Me.Btn_Row8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_Row8.Location = New System.Drawing.Point(606, 319)
        Me.Btn_Row8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Btn_Row8.Name = "Btn_Row8"
        Me.Btn_Row8.Size = New System.Drawing.Size(112, 36)
        Me.Btn_Row8.TabIndex = 46
        Me.Btn_Row8.Text = "Korrigieren"
        Me.Btn_Row8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_Row8.UseVisualStyleBackColor = True
        Me.Btn_Row8.Visible = False
        '
        'Btn_Row10
        '
        Me.Btn_Row10.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_Row10.Image = My.Resources.Resources.correction_32
        Me.Btn_Row10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_Row10.Location = New System.Drawing.Point(606, 409)
        Me.Btn_Row10.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Btn_Row10.Name = "Btn_Row10"
        Me.Btn_Row10.Size = New System.Drawing.Size(112, 36)
        Me.Btn_Row10.TabIndex = 49
        Me.Btn_Row10.Text = "Korrigieren"
        Me.Btn_Row10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_Row10.UseVisualStyleBackColor = True
        Me.Btn_Row10.Visible = False
        '
        'Btn_Row9
        '
        Me.Btn_Row9.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_Row9.Image = My.Resources.Resources.correction_32
        Me.Btn_Row9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_Row9.Location = New System.Drawing.Point(606, 364)
        Me.Btn_Row9.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Btn_Row9.Name = "Btn_Row9"
        Me.Btn_Row9.Size = New System.Drawing.Size(112, 36)
        Me.Btn_Row9.TabIndex = 48
        Me.Btn_Row9.Text = "Korrigieren"
        Me.Btn_Row9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_Row9.UseVisualStyleBackColor = True
        Me.Btn_Row9.Visible = False
        '
        'Picture_Info_Row1
        '
        Me.Picture_Info_Row1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Picture_Info_Row1.BackgroundImage = My.Resources.Resources.info_32
        Me.Picture_Info_Row1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture_Info_Row1.ErrorImage = My.Resources.Resources.info_32
        Me.Picture_Info_Row1.Location = New System.Drawing.Point(540, 8)
        Me.Picture_Info_Row1.Margin = New System.Windows.Forms.Padding(3, 8, 3, 3)
        Me.Picture_Info_Row1.Name = "Picture_Info_Row1"
        Me.Picture_Info_Row1.Size = New System.Drawing.Size(33, 33)
        Me.Picture_Info_Row1.TabIndex = 24
        Me.Picture_Info_Row1.TabStop = False
        '
        'Btn_All_Corrections
        '
        Me.Btn_All_Corrections.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Btn_All_Corrections.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Btn_All_Corrections.Location = New System.Drawing.Point(606, 499)
        Me.Btn_All_Corrections.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Btn_All_Corrections.Name = "Btn_All_Corrections"
        Me.Btn_All_Corrections.Size = New System.Drawing.Size(112, 36)
        Me.Btn_All_Corrections.TabIndex = 47
        Me.Btn_All_Corrections.Text = "Alles Korrigieren"
        Me.Btn_All_Corrections.UseVisualStyleBackColor = True
        Me.Btn_All_Corrections.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(268, 498)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 58
        Me.Button1.Text = "Test"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Lbl_Windows
        '
        Me.Lbl_Windows.Location = New System.Drawing.Point(3, 587)
        Me.Lbl_Windows.Name = "Lbl_Windows"
        Me.Lbl_Windows.Size = New System.Drawing.Size(606, 25)
        Me.Lbl_Windows.TabIndex = 1
        Me.Lbl_Windows.Text = "Windows:"
        Me.Lbl_Windows.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BackgroundWorker_Check
        '
        Me.BackgroundWorker_Check.WorkerReportsProgress = True
        Me.BackgroundWorker_Check.WorkerSupportsCancellation = True
        '
        'BG_Waiting
        '
        Me.BG_Waiting.WorkerSupportsCancellation = True
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(860, 621)
        Me.Controls.Add(Me.TableLayoutMain)
        Me.Controls.Add(Me.TableLayoutLeft)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "JALNEDOR Windows Check"
        Me.TableLayoutLeft.ResumeLayout(False)
        CType(Me.Picture_Programm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutMain.ResumeLayout(False)
        Me.TableLayout_Inner.ResumeLayout(False)
        CType(Me.Picture_Info_Row11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Row11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Row10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Row9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Info_Row10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Info_Row9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Info_Row8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Info_Row7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Info_Row6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Info_Row5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Info_Row4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Info_Row3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Info_Row2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Row8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Row7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Row6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Row2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Row5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Row4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Row3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Row1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture_Info_Row1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Lbl_Programm As Label
    Friend WithEvents Lbl_Programm2 As Label
    Friend WithEvents TableLayoutLeft As TableLayoutPanel
    Friend WithEvents Picture_Programm As PictureBox
    Friend WithEvents Link_Update As LinkLabel
    Friend WithEvents TableLayoutMain As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents Lbl_Windows As Label
    Friend WithEvents TableLayout_Inner As TableLayoutPanel
    Friend WithEvents Picture_Row1 As PictureBox
    Friend WithEvents Picture_Row8 As PictureBox
    Friend WithEvents Picture_Row7 As PictureBox
    Friend WithEvents Picture_Row6 As PictureBox
    Friend WithEvents Picture_Row2 As PictureBox
    Friend WithEvents Picture_Row5 As PictureBox
    Friend WithEvents Picture_Row4 As PictureBox
    Friend WithEvents Picture_Row3 As PictureBox
    Friend WithEvents Lbl_Topic_Row8 As Label
    Friend WithEvents Lbl_Topic_Row3 As Label
    Friend WithEvents Lbl_Topic_Row7 As Label
    Friend WithEvents Lbl_Topic_Row6 As Label
    Friend WithEvents Lbl_Topic_Row2 As Label
    Friend WithEvents Lbl_Topic_Row5 As Label
    Friend WithEvents Lbl_Topic_Row4 As Label
    Friend WithEvents Lbl_Topic_Row1 As Label
    Friend WithEvents Lbl_Setting_Row1 As Label
    Friend WithEvents Lbl_Setting_Row5 As Label
    Friend WithEvents Lbl_Setting_Row2 As Label
    Friend WithEvents Lbl_Setting_Row6 As Label
    Friend WithEvents Lbl_Setting_Row3 As Label
    Friend WithEvents Lbl_Setting_Row7 As Label
    Friend WithEvents Lbl_Setting_Row4 As Label
    Friend WithEvents Lbl_Setting_Row8 As Label
    Friend WithEvents BackgroundWorker_Check As System.ComponentModel.BackgroundWorker
    Friend WithEvents Picture_Info_Row1 As PictureBox
    Friend WithEvents Picture_Info_Row8 As PictureBox
    Friend WithEvents Picture_Info_Row7 As PictureBox
    Friend WithEvents Picture_Info_Row6 As PictureBox
    Friend WithEvents Picture_Info_Row5 As PictureBox
    Friend WithEvents Picture_Info_Row4 As PictureBox
    Friend WithEvents Picture_Info_Row3 As PictureBox
    Friend WithEvents Picture_Info_Row2 As PictureBox
    Friend WithEvents Btn_Row1 As Button
    Friend WithEvents Btn_Row8 As Button
    Friend WithEvents Btn_Row7 As Button
    Friend WithEvents Btn_Row6 As Button
    Friend WithEvents Btn_Row5 As Button
    Friend WithEvents Btn_Row4 As Button
    Friend WithEvents Btn_Row3 As Button
    Friend WithEvents Btn_Row2 As Button
    Friend WithEvents Btn_All_Corrections As Button
    Friend WithEvents Updateworker As System.ComponentModel.BackgroundWorker
    Friend WithEvents BG_Waiting As System.ComponentModel.BackgroundWorker
    Friend WithEvents Lbl_Hinweise As Label
    Friend WithEvents Picture_Row10 As PictureBox
    Friend WithEvents Picture_Row9 As PictureBox
    Friend WithEvents Lbl_Topic_Row9 As Label
    Friend WithEvents Lbl_Topic_Row10 As Label
    Friend WithEvents Lbl_Setting_Row9 As Label
    Friend WithEvents Lbl_Setting_Row10 As Label
    Friend WithEvents Picture_Info_Row10 As PictureBox
    Friend WithEvents Picture_Info_Row9 As PictureBox
    Friend WithEvents Btn_Row10 As Button
    Friend WithEvents Btn_Row9 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents Link_Mail As LinkLabel
    Friend WithEvents Btn_Row11 As Button
    Friend WithEvents Picture_Info_Row11 As PictureBox
    Friend WithEvents Lbl_Setting_Row11 As Label
    Friend WithEvents Lbl_Topic_Row11 As Label
    Friend WithEvents Picture_Row11 As PictureBox
End Class
