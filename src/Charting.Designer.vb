<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Charting
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Charting))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LVChartGroup = New Priletor.ListView_NoFlicker()
        Me.PanelRadio = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CBB = New System.Windows.Forms.CheckBox()
        Me.CBA = New System.Windows.Forms.CheckBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TBBlos = New System.Windows.Forms.TextBox()
        Me.TBBfrequency = New System.Windows.Forms.TextBox()
        Me.TBBbadframes = New System.Windows.Forms.TextBox()
        Me.TBBdropouts = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TBAlos = New System.Windows.Forms.TextBox()
        Me.TBAfrequency = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TBAbadframes = New System.Windows.Forms.TextBox()
        Me.TBAdropouts = New System.Windows.Forms.TextBox()
        Me.PanelGPS = New System.Windows.Forms.Panel()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TBSats = New System.Windows.Forms.TextBox()
        Me.TBGPSCRC = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TBGPSTime = New System.Windows.Forms.TextBox()
        Me.TBFix = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TBFreq = New System.Windows.Forms.TextBox()
        Me.TBGPSDate = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TBFirstfix = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TBSBASmode = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TBSBASsystem = New System.Windows.Forms.TextBox()
        Me.TBJam = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TBSBASPRN = New System.Windows.Forms.TextBox()
        Me.TBGPSAGC = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.SmartChart1 = New Priletor.SmartChart()
        Me.BtnScaleUp = New System.Windows.Forms.Button()
        Me.BtnStream = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnScaleDown = New System.Windows.Forms.Button()
        Me.LblRate = New System.Windows.Forms.Label()
        Me.DUDRate = New System.Windows.Forms.DomainUpDown()
        Me.BtnOffsetUp = New System.Windows.Forms.Button()
        Me.BtnResetChart = New System.Windows.Forms.Button()
        Me.BtnOffsetDown = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CBShow = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.PanelRadio.SuspendLayout()
        Me.PanelGPS.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 95.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.LVChartGroup, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelRadio, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelGPS, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SmartChart1, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(816, 463)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'LVChartGroup
        '
        Me.LVChartGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LVChartGroup.FullRowSelect = True
        Me.LVChartGroup.GridLines = True
        Me.LVChartGroup.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LVChartGroup.Location = New System.Drawing.Point(3, 3)
        Me.LVChartGroup.MultiSelect = False
        Me.LVChartGroup.Name = "LVChartGroup"
        Me.LVChartGroup.Size = New System.Drawing.Size(89, 457)
        Me.LVChartGroup.TabIndex = 3
        Me.LVChartGroup.UseCompatibleStateImageBehavior = False
        Me.LVChartGroup.View = System.Windows.Forms.View.Details
        '
        'PanelRadio
        '
        Me.PanelRadio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.PanelRadio.BackColor = System.Drawing.Color.Gainsboro
        Me.PanelRadio.Controls.Add(Me.Label1)
        Me.PanelRadio.Controls.Add(Me.Label2)
        Me.PanelRadio.Controls.Add(Me.Label4)
        Me.PanelRadio.Controls.Add(Me.Label5)
        Me.PanelRadio.Controls.Add(Me.Label6)
        Me.PanelRadio.Controls.Add(Me.CBB)
        Me.PanelRadio.Controls.Add(Me.CBA)
        Me.PanelRadio.Controls.Add(Me.Label41)
        Me.PanelRadio.Controls.Add(Me.Label40)
        Me.PanelRadio.Controls.Add(Me.Label34)
        Me.PanelRadio.Controls.Add(Me.TBBlos)
        Me.PanelRadio.Controls.Add(Me.TBBfrequency)
        Me.PanelRadio.Controls.Add(Me.TBBbadframes)
        Me.PanelRadio.Controls.Add(Me.TBBdropouts)
        Me.PanelRadio.Controls.Add(Me.Label33)
        Me.PanelRadio.Controls.Add(Me.Label32)
        Me.PanelRadio.Controls.Add(Me.Label31)
        Me.PanelRadio.Controls.Add(Me.TBAlos)
        Me.PanelRadio.Controls.Add(Me.TBAfrequency)
        Me.PanelRadio.Controls.Add(Me.Label30)
        Me.PanelRadio.Controls.Add(Me.TBAbadframes)
        Me.PanelRadio.Controls.Add(Me.TBAdropouts)
        Me.PanelRadio.ForeColor = System.Drawing.Color.Black
        Me.PanelRadio.Location = New System.Drawing.Point(548, 3)
        Me.PanelRadio.Name = "PanelRadio"
        Me.PanelRadio.Size = New System.Drawing.Size(120, 457)
        Me.PanelRadio.TabIndex = 1
        Me.PanelRadio.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 294)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "Active"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 271)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 85
        Me.Label2.Text = "LOS"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 245)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 84
        Me.Label4.Text = "Dropouts"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 219)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 83
        Me.Label5.Text = "Frequency"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 193)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 82
        Me.Label6.Text = "Bad frames"
        '
        'CBB
        '
        Me.CBB.AutoSize = True
        Me.CBB.Location = New System.Drawing.Point(81, 294)
        Me.CBB.Name = "CBB"
        Me.CBB.Size = New System.Drawing.Size(15, 14)
        Me.CBB.TabIndex = 81
        Me.CBB.UseVisualStyleBackColor = True
        '
        'CBA
        '
        Me.CBA.AutoSize = True
        Me.CBA.Location = New System.Drawing.Point(81, 132)
        Me.CBA.Name = "CBA"
        Me.CBA.Size = New System.Drawing.Size(15, 14)
        Me.CBA.TabIndex = 80
        Me.CBA.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(6, 132)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(37, 13)
        Me.Label41.TabIndex = 79
        Me.Label41.Text = "Active"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(4, 167)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(45, 13)
        Me.Label40.TabIndex = 78
        Me.Label40.Text = "Radio B"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(4, 6)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(45, 13)
        Me.Label34.TabIndex = 77
        Me.Label34.Text = "Radio A"
        '
        'TBBlos
        '
        Me.TBBlos.Location = New System.Drawing.Point(64, 268)
        Me.TBBlos.Name = "TBBlos"
        Me.TBBlos.Size = New System.Drawing.Size(50, 20)
        Me.TBBlos.TabIndex = 76
        Me.TBBlos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBBfrequency
        '
        Me.TBBfrequency.Location = New System.Drawing.Point(64, 216)
        Me.TBBfrequency.Name = "TBBfrequency"
        Me.TBBfrequency.Size = New System.Drawing.Size(50, 20)
        Me.TBBfrequency.TabIndex = 75
        Me.TBBfrequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBBbadframes
        '
        Me.TBBbadframes.Location = New System.Drawing.Point(64, 190)
        Me.TBBbadframes.Name = "TBBbadframes"
        Me.TBBbadframes.Size = New System.Drawing.Size(50, 20)
        Me.TBBbadframes.TabIndex = 74
        Me.TBBbadframes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBBdropouts
        '
        Me.TBBdropouts.Location = New System.Drawing.Point(64, 242)
        Me.TBBdropouts.Name = "TBBdropouts"
        Me.TBBdropouts.Size = New System.Drawing.Size(50, 20)
        Me.TBBdropouts.TabIndex = 73
        Me.TBBdropouts.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(6, 109)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(28, 13)
        Me.Label33.TabIndex = 72
        Me.Label33.Text = "LOS"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(4, 83)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(50, 13)
        Me.Label32.TabIndex = 71
        Me.Label32.Text = "Dropouts"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(4, 57)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(57, 13)
        Me.Label31.TabIndex = 70
        Me.Label31.Text = "Frequency"
        '
        'TBAlos
        '
        Me.TBAlos.Location = New System.Drawing.Point(64, 106)
        Me.TBAlos.Name = "TBAlos"
        Me.TBAlos.Size = New System.Drawing.Size(50, 20)
        Me.TBAlos.TabIndex = 69
        Me.TBAlos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBAfrequency
        '
        Me.TBAfrequency.Location = New System.Drawing.Point(64, 54)
        Me.TBAfrequency.Name = "TBAfrequency"
        Me.TBAfrequency.Size = New System.Drawing.Size(50, 20)
        Me.TBAfrequency.TabIndex = 68
        Me.TBAfrequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(4, 31)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(60, 13)
        Me.Label30.TabIndex = 67
        Me.Label30.Text = "Bad frames"
        '
        'TBAbadframes
        '
        Me.TBAbadframes.Location = New System.Drawing.Point(64, 28)
        Me.TBAbadframes.Name = "TBAbadframes"
        Me.TBAbadframes.Size = New System.Drawing.Size(50, 20)
        Me.TBAbadframes.TabIndex = 66
        Me.TBAbadframes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBAdropouts
        '
        Me.TBAdropouts.Location = New System.Drawing.Point(64, 80)
        Me.TBAdropouts.Name = "TBAdropouts"
        Me.TBAdropouts.Size = New System.Drawing.Size(50, 20)
        Me.TBAdropouts.TabIndex = 65
        Me.TBAdropouts.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelGPS
        '
        Me.PanelGPS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.PanelGPS.BackColor = System.Drawing.Color.Gainsboro
        Me.PanelGPS.Controls.Add(Me.Label29)
        Me.PanelGPS.Controls.Add(Me.TBSats)
        Me.PanelGPS.Controls.Add(Me.TBGPSCRC)
        Me.PanelGPS.Controls.Add(Me.Label3)
        Me.PanelGPS.Controls.Add(Me.Label27)
        Me.PanelGPS.Controls.Add(Me.Label28)
        Me.PanelGPS.Controls.Add(Me.TBGPSTime)
        Me.PanelGPS.Controls.Add(Me.TBFix)
        Me.PanelGPS.Controls.Add(Me.Label22)
        Me.PanelGPS.Controls.Add(Me.TBFreq)
        Me.PanelGPS.Controls.Add(Me.TBGPSDate)
        Me.PanelGPS.Controls.Add(Me.Label15)
        Me.PanelGPS.Controls.Add(Me.TBFirstfix)
        Me.PanelGPS.Controls.Add(Me.Label16)
        Me.PanelGPS.Controls.Add(Me.TBSBASmode)
        Me.PanelGPS.Controls.Add(Me.Label17)
        Me.PanelGPS.Controls.Add(Me.Label21)
        Me.PanelGPS.Controls.Add(Me.TBSBASsystem)
        Me.PanelGPS.Controls.Add(Me.TBJam)
        Me.PanelGPS.Controls.Add(Me.Label18)
        Me.PanelGPS.Controls.Add(Me.Label20)
        Me.PanelGPS.Controls.Add(Me.TBSBASPRN)
        Me.PanelGPS.Controls.Add(Me.TBGPSAGC)
        Me.PanelGPS.Controls.Add(Me.Label19)
        Me.PanelGPS.ForeColor = System.Drawing.Color.Black
        Me.PanelGPS.Location = New System.Drawing.Point(674, 3)
        Me.PanelGPS.Name = "PanelGPS"
        Me.PanelGPS.Size = New System.Drawing.Size(139, 457)
        Me.PanelGPS.TabIndex = 5
        Me.PanelGPS.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(5, 259)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(29, 13)
        Me.Label29.TabIndex = 71
        Me.Label29.Text = "CRC"
        '
        'TBSats
        '
        Me.TBSats.Location = New System.Drawing.Point(81, 3)
        Me.TBSats.Name = "TBSats"
        Me.TBSats.Size = New System.Drawing.Size(50, 20)
        Me.TBSats.TabIndex = 48
        Me.TBSats.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBGPSCRC
        '
        Me.TBGPSCRC.Location = New System.Drawing.Point(57, 256)
        Me.TBGPSCRC.Name = "TBGPSCRC"
        Me.TBGPSCRC.Size = New System.Drawing.Size(74, 20)
        Me.TBGPSCRC.TabIndex = 70
        Me.TBGPSCRC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 13)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "Sats"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(5, 236)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(30, 13)
        Me.Label27.TabIndex = 67
        Me.Label27.Text = "Time"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(5, 190)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(57, 13)
        Me.Label28.TabIndex = 69
        Me.Label28.Text = "Frequency"
        '
        'TBGPSTime
        '
        Me.TBGPSTime.Location = New System.Drawing.Point(57, 233)
        Me.TBGPSTime.Name = "TBGPSTime"
        Me.TBGPSTime.Size = New System.Drawing.Size(74, 20)
        Me.TBGPSTime.TabIndex = 66
        Me.TBGPSTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBFix
        '
        Me.TBFix.Location = New System.Drawing.Point(81, 26)
        Me.TBFix.Name = "TBFix"
        Me.TBFix.Size = New System.Drawing.Size(50, 20)
        Me.TBFix.TabIndex = 50
        Me.TBFix.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(5, 213)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(30, 13)
        Me.Label22.TabIndex = 65
        Me.Label22.Text = "Date"
        '
        'TBFreq
        '
        Me.TBFreq.Location = New System.Drawing.Point(81, 187)
        Me.TBFreq.Name = "TBFreq"
        Me.TBFreq.Size = New System.Drawing.Size(50, 20)
        Me.TBFreq.TabIndex = 68
        Me.TBFreq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBGPSDate
        '
        Me.TBGPSDate.Location = New System.Drawing.Point(57, 210)
        Me.TBGPSDate.Name = "TBGPSDate"
        Me.TBGPSDate.Size = New System.Drawing.Size(74, 20)
        Me.TBGPSDate.TabIndex = 64
        Me.TBGPSDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(5, 29)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(20, 13)
        Me.Label15.TabIndex = 51
        Me.Label15.Text = "Fix"
        '
        'TBFirstfix
        '
        Me.TBFirstfix.Location = New System.Drawing.Point(81, 49)
        Me.TBFirstfix.Name = "TBFirstfix"
        Me.TBFirstfix.Size = New System.Drawing.Size(50, 20)
        Me.TBFirstfix.TabIndex = 52
        Me.TBFirstfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(5, 52)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(39, 13)
        Me.Label16.TabIndex = 53
        Me.Label16.Text = "First fix"
        '
        'TBSBASmode
        '
        Me.TBSBASmode.Location = New System.Drawing.Point(81, 72)
        Me.TBSBASmode.Name = "TBSBASmode"
        Me.TBSBASmode.Size = New System.Drawing.Size(50, 20)
        Me.TBSBASmode.TabIndex = 54
        Me.TBSBASmode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(5, 75)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(64, 13)
        Me.Label17.TabIndex = 55
        Me.Label17.Text = "SBAS mode"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(5, 167)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(26, 13)
        Me.Label21.TabIndex = 63
        Me.Label21.Text = "Jam"
        '
        'TBSBASsystem
        '
        Me.TBSBASsystem.Location = New System.Drawing.Point(81, 95)
        Me.TBSBASsystem.Name = "TBSBASsystem"
        Me.TBSBASsystem.Size = New System.Drawing.Size(50, 20)
        Me.TBSBASsystem.TabIndex = 56
        Me.TBSBASsystem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBJam
        '
        Me.TBJam.Location = New System.Drawing.Point(81, 164)
        Me.TBJam.Name = "TBJam"
        Me.TBJam.Size = New System.Drawing.Size(50, 20)
        Me.TBJam.TabIndex = 62
        Me.TBJam.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(5, 98)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(70, 13)
        Me.Label18.TabIndex = 57
        Me.Label18.Text = "SBAS system"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(5, 144)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(54, 13)
        Me.Label20.TabIndex = 61
        Me.Label20.Text = "GPS AGC"
        '
        'TBSBASPRN
        '
        Me.TBSBASPRN.Location = New System.Drawing.Point(81, 118)
        Me.TBSBASPRN.Name = "TBSBASPRN"
        Me.TBSBASPRN.Size = New System.Drawing.Size(50, 20)
        Me.TBSBASPRN.TabIndex = 58
        Me.TBSBASPRN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TBGPSAGC
        '
        Me.TBGPSAGC.Location = New System.Drawing.Point(81, 141)
        Me.TBGPSAGC.Name = "TBGPSAGC"
        Me.TBGPSAGC.Size = New System.Drawing.Size(50, 20)
        Me.TBGPSAGC.TabIndex = 60
        Me.TBGPSAGC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(5, 121)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(61, 13)
        Me.Label19.TabIndex = 59
        Me.Label19.Text = "SBAS PRN"
        '
        'SmartChart1
        '
        Me.SmartChart1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SmartChart1.Location = New System.Drawing.Point(98, 3)
        Me.SmartChart1.Name = "SmartChart1"
        Me.SmartChart1.Size = New System.Drawing.Size(444, 457)
        Me.SmartChart1.TabIndex = 6
        '
        'BtnScaleUp
        '
        Me.BtnScaleUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnScaleUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnScaleUp.Image = My.Resources.Resources.Black_Zoom_in_t
        Me.BtnScaleUp.Location = New System.Drawing.Point(695, 469)
        Me.BtnScaleUp.Name = "BtnScaleUp"
        Me.BtnScaleUp.Size = New System.Drawing.Size(27, 27)
        Me.BtnScaleUp.TabIndex = 126
        Me.BtnScaleUp.TabStop = False
        Me.BtnScaleUp.UseVisualStyleBackColor = True
        '
        'BtnStream
        '
        Me.BtnStream.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnStream.ImageIndex = 0
        Me.BtnStream.ImageList = Me.ImageList1
        Me.BtnStream.Location = New System.Drawing.Point(368, 469)
        Me.BtnStream.Name = "BtnStream"
        Me.BtnStream.Size = New System.Drawing.Size(30, 26)
        Me.BtnStream.TabIndex = 133
        Me.BtnStream.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "stopt.png")
        Me.ImageList1.Images.SetKeyName(1, "Rightarrowt.png")
        '
        'BtnScaleDown
        '
        Me.BtnScaleDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnScaleDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnScaleDown.Image = My.Resources.Resources.Black_Zoom_out_t
        Me.BtnScaleDown.Location = New System.Drawing.Point(727, 469)
        Me.BtnScaleDown.Name = "BtnScaleDown"
        Me.BtnScaleDown.Size = New System.Drawing.Size(27, 27)
        Me.BtnScaleDown.TabIndex = 127
        Me.BtnScaleDown.TabStop = False
        Me.BtnScaleDown.UseVisualStyleBackColor = True
        '
        'LblRate
        '
        Me.LblRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblRate.AutoSize = True
        Me.LblRate.Location = New System.Drawing.Point(502, 475)
        Me.LblRate.Name = "LblRate"
        Me.LblRate.Size = New System.Drawing.Size(31, 13)
        Me.LblRate.TabIndex = 132
        Me.LblRate.Text = "s/div"
        '
        'DUDRate
        '
        Me.DUDRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DUDRate.Items.Add("100")
        Me.DUDRate.Items.Add("50")
        Me.DUDRate.Items.Add("20")
        Me.DUDRate.Items.Add("10")
        Me.DUDRate.Items.Add("5")
        Me.DUDRate.Items.Add("2")
        Me.DUDRate.Items.Add("1")
        Me.DUDRate.Items.Add("0.5")
        Me.DUDRate.Items.Add("0.2")
        Me.DUDRate.Items.Add("0.1")
        Me.DUDRate.Location = New System.Drawing.Point(443, 472)
        Me.DUDRate.Name = "DUDRate"
        Me.DUDRate.Size = New System.Drawing.Size(53, 20)
        Me.DUDRate.TabIndex = 131
        Me.DUDRate.TabStop = False
        Me.DUDRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BtnOffsetUp
        '
        Me.BtnOffsetUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOffsetUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnOffsetUp.Image = My.Resources.Resources.uparrowt
        Me.BtnOffsetUp.Location = New System.Drawing.Point(629, 469)
        Me.BtnOffsetUp.Name = "BtnOffsetUp"
        Me.BtnOffsetUp.Size = New System.Drawing.Size(27, 27)
        Me.BtnOffsetUp.TabIndex = 128
        Me.BtnOffsetUp.TabStop = False
        Me.BtnOffsetUp.UseVisualStyleBackColor = True
        '
        'BtnResetChart
        '
        Me.BtnResetChart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnResetChart.ForeColor = System.Drawing.Color.Black
        Me.BtnResetChart.Location = New System.Drawing.Point(557, 469)
        Me.BtnResetChart.Name = "BtnResetChart"
        Me.BtnResetChart.Size = New System.Drawing.Size(59, 27)
        Me.BtnResetChart.TabIndex = 130
        Me.BtnResetChart.TabStop = False
        Me.BtnResetChart.Text = "Reset"
        Me.BtnResetChart.UseVisualStyleBackColor = True
        '
        'BtnOffsetDown
        '
        Me.BtnOffsetDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOffsetDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnOffsetDown.Image = My.Resources.Resources.Downarrowt
        Me.BtnOffsetDown.Location = New System.Drawing.Point(662, 469)
        Me.BtnOffsetDown.Name = "BtnOffsetDown"
        Me.BtnOffsetDown.Size = New System.Drawing.Size(27, 27)
        Me.BtnOffsetDown.TabIndex = 129
        Me.BtnOffsetDown.TabStop = False
        Me.BtnOffsetDown.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(404, 475)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 137
        Me.Label8.Text = "Rate:"
        '
        'CBShow
        '
        Me.CBShow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBShow.AutoSize = True
        Me.CBShow.Location = New System.Drawing.Point(760, 475)
        Me.CBShow.Name = "CBShow"
        Me.CBShow.Size = New System.Drawing.Size(53, 17)
        Me.CBShow.TabIndex = 138
        Me.CBShow.Text = "Show"
        Me.CBShow.UseVisualStyleBackColor = True
        '
        'Charting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CBShow)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.BtnScaleUp)
        Me.Controls.Add(Me.BtnStream)
        Me.Controls.Add(Me.BtnScaleDown)
        Me.Controls.Add(Me.LblRate)
        Me.Controls.Add(Me.DUDRate)
        Me.Controls.Add(Me.BtnOffsetUp)
        Me.Controls.Add(Me.BtnResetChart)
        Me.Controls.Add(Me.BtnOffsetDown)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DoubleBuffered = True
        Me.Name = "Charting"
        Me.Size = New System.Drawing.Size(819, 499)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.PanelRadio.ResumeLayout(False)
        Me.PanelRadio.PerformLayout()
        Me.PanelGPS.ResumeLayout(False)
        Me.PanelGPS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LVChartGroup As Priletor.ListView_NoFlicker
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TBGPSCRC As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TBFreq As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TBGPSTime As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TBGPSDate As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TBJam As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TBGPSAGC As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TBSBASPRN As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TBSBASsystem As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TBSBASmode As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TBFirstfix As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TBFix As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TBSats As System.Windows.Forms.TextBox
    Friend WithEvents PanelRadio As System.Windows.Forms.Panel
    Friend WithEvents CBB As System.Windows.Forms.CheckBox
    Friend WithEvents CBA As System.Windows.Forms.CheckBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TBBlos As System.Windows.Forms.TextBox
    Friend WithEvents TBBfrequency As System.Windows.Forms.TextBox
    Friend WithEvents TBBbadframes As System.Windows.Forms.TextBox
    Friend WithEvents TBBdropouts As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TBAlos As System.Windows.Forms.TextBox
    Friend WithEvents TBAfrequency As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TBAbadframes As System.Windows.Forms.TextBox
    Friend WithEvents TBAdropouts As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PanelGPS As System.Windows.Forms.Panel
    Friend WithEvents SmartChart1 As Priletor.SmartChart
    Friend WithEvents BtnScaleUp As System.Windows.Forms.Button
    Friend WithEvents BtnStream As System.Windows.Forms.Button
    Friend WithEvents BtnScaleDown As System.Windows.Forms.Button
    Friend WithEvents LblRate As System.Windows.Forms.Label
    Friend WithEvents DUDRate As System.Windows.Forms.DomainUpDown
    Friend WithEvents BtnOffsetUp As System.Windows.Forms.Button
    Friend WithEvents BtnResetChart As System.Windows.Forms.Button
    Friend WithEvents BtnOffsetDown As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents CBShow As System.Windows.Forms.CheckBox

End Class
