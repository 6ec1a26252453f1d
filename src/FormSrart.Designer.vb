<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSrart
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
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

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSrart))
        Me.StatusLinks = New System.Windows.Forms.GroupBox()
        Me.BtnConnect = New System.Windows.Forms.Label()
        Me.GroupBoxPrice2 = New System.Windows.Forms.GroupBox()
        Me.LabStream2 = New System.Windows.Forms.Label()
        Me.LabTimeTick2 = New System.Windows.Forms.Label()
        Me.LabStreamTime2 = New System.Windows.Forms.Label()
        Me.LabStreamPrice2 = New System.Windows.Forms.Label()
        Me.GroupBoxPrice1 = New System.Windows.Forms.GroupBox()
        Me.LabStream1 = New System.Windows.Forms.Label()
        Me.LabTimeTick1 = New System.Windows.Forms.Label()
        Me.LabStreamTime1 = New System.Windows.Forms.Label()
        Me.LabStreamPrice1 = New System.Windows.Forms.Label()
        Me.TimerTicks = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LabMemoryOut = New System.Windows.Forms.Label()
        Me.LabMemoryTimeOut = New System.Windows.Forms.Label()
        Me.LabMemoryPriceOut = New System.Windows.Forms.Label()
        Me.ToolHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LabTimeFiles = New System.Windows.Forms.Label()
        Me.LabFilesOut = New System.Windows.Forms.Label()
        Me.LabFilesNum = New System.Windows.Forms.Label()
        Me.DmInstrument = New System.Windows.Forms.DomainUpDown()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.LabFormStart = New System.Windows.Forms.Label()
        Me.LabKeyTc = New System.Windows.Forms.Label()
        Me.LabStartSt2 = New System.Windows.Forms.Label()
        Me.LabFlOut = New System.Windows.Forms.Label()
        Me.LabLoadTc = New System.Windows.Forms.Label()
        Me.LabStartSt1 = New System.Windows.Forms.Label()
        Me.StatusLinks.SuspendLayout()
        Me.GroupBoxPrice2.SuspendLayout()
        Me.GroupBoxPrice1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusLinks
        '
        Me.StatusLinks.Controls.Add(Me.BtnConnect)
        Me.StatusLinks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.StatusLinks.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.StatusLinks.Location = New System.Drawing.Point(132, 253)
        Me.StatusLinks.Name = "StatusLinks"
        Me.StatusLinks.Size = New System.Drawing.Size(90, 71)
        Me.StatusLinks.TabIndex = 15
        Me.StatusLinks.TabStop = False
        Me.StatusLinks.Text = " Старт "
        '
        'BtnConnect
        '
        Me.BtnConnect.BackColor = System.Drawing.Color.Maroon
        Me.BtnConnect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BtnConnect.Image = CType(resources.GetObject("BtnConnect.Image"), System.Drawing.Image)
        Me.BtnConnect.Location = New System.Drawing.Point(8, 23)
        Me.BtnConnect.Name = "BtnConnect"
        Me.BtnConnect.Size = New System.Drawing.Size(75, 39)
        Me.BtnConnect.TabIndex = 0
        '
        'GroupBoxPrice2
        '
        Me.GroupBoxPrice2.BackColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.GroupBoxPrice2.Controls.Add(Me.LabStream2)
        Me.GroupBoxPrice2.Controls.Add(Me.LabTimeTick2)
        Me.GroupBoxPrice2.Controls.Add(Me.LabStreamTime2)
        Me.GroupBoxPrice2.Controls.Add(Me.LabStreamPrice2)
        Me.GroupBoxPrice2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBoxPrice2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBoxPrice2.Location = New System.Drawing.Point(119, 41)
        Me.GroupBoxPrice2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBoxPrice2.Name = "GroupBoxPrice2"
        Me.GroupBoxPrice2.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBoxPrice2.Size = New System.Drawing.Size(103, 100)
        Me.GroupBoxPrice2.TabIndex = 14
        Me.GroupBoxPrice2.TabStop = False
        Me.GroupBoxPrice2.Text = "      Поток 2  "
        '
        'LabStream2
        '
        Me.LabStream2.BackColor = System.Drawing.Color.Maroon
        Me.LabStream2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabStream2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabStream2.ForeColor = System.Drawing.Color.Yellow
        Me.LabStream2.Location = New System.Drawing.Point(12, 3)
        Me.LabStream2.Name = "LabStream2"
        Me.LabStream2.Size = New System.Drawing.Size(10, 10)
        Me.LabStream2.TabIndex = 5
        Me.LabStream2.Text = " "
        Me.LabStream2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabTimeTick2
        '
        Me.LabTimeTick2.BackColor = System.Drawing.Color.Green
        Me.LabTimeTick2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabTimeTick2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabTimeTick2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabTimeTick2.Location = New System.Drawing.Point(6, 70)
        Me.LabTimeTick2.Name = "LabTimeTick2"
        Me.LabTimeTick2.Size = New System.Drawing.Size(90, 20)
        Me.LabTimeTick2.TabIndex = 4
        Me.LabTimeTick2.Text = " 0 / 0"
        Me.LabTimeTick2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabStreamTime2
        '
        Me.LabStreamTime2.BackColor = System.Drawing.Color.Green
        Me.LabStreamTime2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabStreamTime2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabStreamTime2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabStreamTime2.Location = New System.Drawing.Point(6, 46)
        Me.LabStreamTime2.Name = "LabStreamTime2"
        Me.LabStreamTime2.Size = New System.Drawing.Size(90, 20)
        Me.LabStreamTime2.TabIndex = 2
        Me.LabStreamTime2.Text = " 0"
        Me.LabStreamTime2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabStreamPrice2
        '
        Me.LabStreamPrice2.BackColor = System.Drawing.Color.Green
        Me.LabStreamPrice2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabStreamPrice2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabStreamPrice2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabStreamPrice2.Location = New System.Drawing.Point(6, 22)
        Me.LabStreamPrice2.Name = "LabStreamPrice2"
        Me.LabStreamPrice2.Size = New System.Drawing.Size(90, 20)
        Me.LabStreamPrice2.TabIndex = 1
        Me.LabStreamPrice2.Text = "0"
        Me.LabStreamPrice2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBoxPrice1
        '
        Me.GroupBoxPrice1.BackColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.GroupBoxPrice1.Controls.Add(Me.LabStream1)
        Me.GroupBoxPrice1.Controls.Add(Me.LabTimeTick1)
        Me.GroupBoxPrice1.Controls.Add(Me.LabStreamTime1)
        Me.GroupBoxPrice1.Controls.Add(Me.LabStreamPrice1)
        Me.GroupBoxPrice1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBoxPrice1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBoxPrice1.Location = New System.Drawing.Point(11, 41)
        Me.GroupBoxPrice1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBoxPrice1.Name = "GroupBoxPrice1"
        Me.GroupBoxPrice1.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBoxPrice1.Size = New System.Drawing.Size(103, 100)
        Me.GroupBoxPrice1.TabIndex = 13
        Me.GroupBoxPrice1.TabStop = False
        Me.GroupBoxPrice1.Text = "      Поток 1"
        '
        'LabStream1
        '
        Me.LabStream1.BackColor = System.Drawing.Color.Maroon
        Me.LabStream1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabStream1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabStream1.ForeColor = System.Drawing.Color.Yellow
        Me.LabStream1.Location = New System.Drawing.Point(12, 3)
        Me.LabStream1.Name = "LabStream1"
        Me.LabStream1.Size = New System.Drawing.Size(10, 10)
        Me.LabStream1.TabIndex = 4
        Me.LabStream1.Text = " "
        Me.LabStream1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabTimeTick1
        '
        Me.LabTimeTick1.BackColor = System.Drawing.Color.Green
        Me.LabTimeTick1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabTimeTick1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabTimeTick1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabTimeTick1.Location = New System.Drawing.Point(6, 70)
        Me.LabTimeTick1.Name = "LabTimeTick1"
        Me.LabTimeTick1.Size = New System.Drawing.Size(90, 20)
        Me.LabTimeTick1.TabIndex = 3
        Me.LabTimeTick1.Text = "0 / 0"
        Me.LabTimeTick1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabStreamTime1
        '
        Me.LabStreamTime1.BackColor = System.Drawing.Color.Green
        Me.LabStreamTime1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabStreamTime1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabStreamTime1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabStreamTime1.Location = New System.Drawing.Point(6, 46)
        Me.LabStreamTime1.Name = "LabStreamTime1"
        Me.LabStreamTime1.Size = New System.Drawing.Size(90, 20)
        Me.LabStreamTime1.TabIndex = 2
        Me.LabStreamTime1.Text = " 0"
        Me.LabStreamTime1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabStreamPrice1
        '
        Me.LabStreamPrice1.BackColor = System.Drawing.Color.Green
        Me.LabStreamPrice1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabStreamPrice1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabStreamPrice1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabStreamPrice1.Location = New System.Drawing.Point(6, 22)
        Me.LabStreamPrice1.Name = "LabStreamPrice1"
        Me.LabStreamPrice1.Size = New System.Drawing.Size(90, 20)
        Me.LabStreamPrice1.TabIndex = 1
        Me.LabStreamPrice1.Text = "0"
        Me.LabStreamPrice1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TimerTicks
        '
        Me.TimerTicks.Enabled = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.LabMemoryOut)
        Me.GroupBox1.Controls.Add(Me.LabMemoryTimeOut)
        Me.GroupBox1.Controls.Add(Me.LabMemoryPriceOut)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(11, 145)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox1.Size = New System.Drawing.Size(211, 50)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "      Транслятор "
        '
        'LabMemoryOut
        '
        Me.LabMemoryOut.BackColor = System.Drawing.Color.Maroon
        Me.LabMemoryOut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabMemoryOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabMemoryOut.ForeColor = System.Drawing.Color.Yellow
        Me.LabMemoryOut.Location = New System.Drawing.Point(12, 3)
        Me.LabMemoryOut.Name = "LabMemoryOut"
        Me.LabMemoryOut.Size = New System.Drawing.Size(10, 10)
        Me.LabMemoryOut.TabIndex = 6
        Me.LabMemoryOut.Text = " "
        Me.LabMemoryOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabMemoryTimeOut
        '
        Me.LabMemoryTimeOut.BackColor = System.Drawing.Color.Green
        Me.LabMemoryTimeOut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabMemoryTimeOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabMemoryTimeOut.ForeColor = System.Drawing.Color.Yellow
        Me.LabMemoryTimeOut.Location = New System.Drawing.Point(6, 20)
        Me.LabMemoryTimeOut.Name = "LabMemoryTimeOut"
        Me.LabMemoryTimeOut.Size = New System.Drawing.Size(95, 20)
        Me.LabMemoryTimeOut.TabIndex = 2
        Me.LabMemoryTimeOut.Text = " 0"
        Me.LabMemoryTimeOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabMemoryPriceOut
        '
        Me.LabMemoryPriceOut.BackColor = System.Drawing.Color.Green
        Me.LabMemoryPriceOut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabMemoryPriceOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabMemoryPriceOut.ForeColor = System.Drawing.Color.Yellow
        Me.LabMemoryPriceOut.Location = New System.Drawing.Point(109, 20)
        Me.LabMemoryPriceOut.Name = "LabMemoryPriceOut"
        Me.LabMemoryPriceOut.Size = New System.Drawing.Size(95, 20)
        Me.LabMemoryPriceOut.TabIndex = 1
        Me.LabMemoryPriceOut.Text = "0"
        Me.LabMemoryPriceOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.LabTimeFiles)
        Me.GroupBox2.Controls.Add(Me.LabFilesOut)
        Me.GroupBox2.Controls.Add(Me.LabFilesNum)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(11, 198)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox2.Size = New System.Drawing.Size(211, 52)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "        Запись в файл  "
        '
        'LabTimeFiles
        '
        Me.LabTimeFiles.BackColor = System.Drawing.Color.Green
        Me.LabTimeFiles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabTimeFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabTimeFiles.ForeColor = System.Drawing.Color.Yellow
        Me.LabTimeFiles.Location = New System.Drawing.Point(108, 22)
        Me.LabTimeFiles.Name = "LabTimeFiles"
        Me.LabTimeFiles.Size = New System.Drawing.Size(95, 20)
        Me.LabTimeFiles.TabIndex = 2
        Me.LabTimeFiles.Text = " 0"
        Me.LabTimeFiles.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabFilesOut
        '
        Me.LabFilesOut.BackColor = System.Drawing.Color.Maroon
        Me.LabFilesOut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabFilesOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabFilesOut.ForeColor = System.Drawing.Color.Yellow
        Me.LabFilesOut.Location = New System.Drawing.Point(12, 3)
        Me.LabFilesOut.Name = "LabFilesOut"
        Me.LabFilesOut.Size = New System.Drawing.Size(10, 10)
        Me.LabFilesOut.TabIndex = 7
        Me.LabFilesOut.Text = " "
        Me.LabFilesOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabFilesNum
        '
        Me.LabFilesNum.BackColor = System.Drawing.Color.Green
        Me.LabFilesNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabFilesNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabFilesNum.ForeColor = System.Drawing.Color.Yellow
        Me.LabFilesNum.Location = New System.Drawing.Point(6, 22)
        Me.LabFilesNum.Name = "LabFilesNum"
        Me.LabFilesNum.Size = New System.Drawing.Size(95, 20)
        Me.LabFilesNum.TabIndex = 1
        Me.LabFilesNum.Text = "0"
        Me.LabFilesNum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DmInstrument
        '
        Me.DmInstrument.BackColor = System.Drawing.Color.Maroon
        Me.DmInstrument.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DmInstrument.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.DmInstrument.ForeColor = System.Drawing.Color.Yellow
        Me.DmInstrument.Items.Add("R_10")
        Me.DmInstrument.Items.Add("R_25")
        Me.DmInstrument.Items.Add("R_50")
        Me.DmInstrument.Items.Add("R_75")
        Me.DmInstrument.Items.Add("R_100")
        Me.DmInstrument.Items.Add("Bull")
        Me.DmInstrument.Items.Add("Bear")
        Me.DmInstrument.Items.Add("R_10 (1сек)")
        Me.DmInstrument.Items.Add("R_25 (1сек)")
        Me.DmInstrument.Items.Add("R_50 (1сек)")
        Me.DmInstrument.Items.Add("R_75 (1сек)")
        Me.DmInstrument.Items.Add("R_100 (1сек)")
        Me.DmInstrument.Location = New System.Drawing.Point(10, 13)
        Me.DmInstrument.Name = "DmInstrument"
        Me.DmInstrument.ReadOnly = True
        Me.DmInstrument.Size = New System.Drawing.Size(212, 22)
        Me.DmInstrument.TabIndex = 16
        Me.DmInstrument.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.LabFormStart)
        Me.GroupBox3.Controls.Add(Me.LabKeyTc)
        Me.GroupBox3.Controls.Add(Me.LabStartSt2)
        Me.GroupBox3.Controls.Add(Me.LabFlOut)
        Me.GroupBox3.Controls.Add(Me.LabLoadTc)
        Me.GroupBox3.Controls.Add(Me.LabStartSt1)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupBox3.Location = New System.Drawing.Point(10, 253)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox3.Size = New System.Drawing.Size(115, 71)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = " Потоки "
        '
        'LabFormStart
        '
        Me.LabFormStart.BackColor = System.Drawing.Color.Maroon
        Me.LabFormStart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabFormStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabFormStart.ForeColor = System.Drawing.Color.Yellow
        Me.LabFormStart.Location = New System.Drawing.Point(77, 44)
        Me.LabFormStart.Name = "LabFormStart"
        Me.LabFormStart.Size = New System.Drawing.Size(30, 18)
        Me.LabFormStart.TabIndex = 6
        Me.LabFormStart.Text = "0"
        Me.LabFormStart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabKeyTc
        '
        Me.LabKeyTc.BackColor = System.Drawing.Color.Maroon
        Me.LabKeyTc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabKeyTc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabKeyTc.ForeColor = System.Drawing.Color.Yellow
        Me.LabKeyTc.Location = New System.Drawing.Point(43, 44)
        Me.LabKeyTc.Name = "LabKeyTc"
        Me.LabKeyTc.Size = New System.Drawing.Size(30, 18)
        Me.LabKeyTc.TabIndex = 5
        Me.LabKeyTc.Text = "0"
        Me.LabKeyTc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabStartSt2
        '
        Me.LabStartSt2.BackColor = System.Drawing.Color.Maroon
        Me.LabStartSt2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabStartSt2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabStartSt2.ForeColor = System.Drawing.Color.Yellow
        Me.LabStartSt2.Location = New System.Drawing.Point(9, 44)
        Me.LabStartSt2.Name = "LabStartSt2"
        Me.LabStartSt2.Size = New System.Drawing.Size(30, 18)
        Me.LabStartSt2.TabIndex = 4
        Me.LabStartSt2.Text = "0"
        Me.LabStartSt2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabFlOut
        '
        Me.LabFlOut.BackColor = System.Drawing.Color.Maroon
        Me.LabFlOut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabFlOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabFlOut.ForeColor = System.Drawing.Color.Yellow
        Me.LabFlOut.Location = New System.Drawing.Point(77, 22)
        Me.LabFlOut.Name = "LabFlOut"
        Me.LabFlOut.Size = New System.Drawing.Size(30, 18)
        Me.LabFlOut.TabIndex = 3
        Me.LabFlOut.Text = "0"
        Me.LabFlOut.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabLoadTc
        '
        Me.LabLoadTc.BackColor = System.Drawing.Color.Maroon
        Me.LabLoadTc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabLoadTc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabLoadTc.ForeColor = System.Drawing.Color.Yellow
        Me.LabLoadTc.Location = New System.Drawing.Point(43, 22)
        Me.LabLoadTc.Name = "LabLoadTc"
        Me.LabLoadTc.Size = New System.Drawing.Size(30, 18)
        Me.LabLoadTc.TabIndex = 2
        Me.LabLoadTc.Text = "0"
        Me.LabLoadTc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabStartSt1
        '
        Me.LabStartSt1.BackColor = System.Drawing.Color.Maroon
        Me.LabStartSt1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabStartSt1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LabStartSt1.ForeColor = System.Drawing.Color.Yellow
        Me.LabStartSt1.Location = New System.Drawing.Point(9, 22)
        Me.LabStartSt1.Name = "LabStartSt1"
        Me.LabStartSt1.Size = New System.Drawing.Size(30, 18)
        Me.LabStartSt1.TabIndex = 1
        Me.LabStartSt1.Text = "0"
        Me.LabStartSt1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FormSrart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(55, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(55, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(234, 336)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.DmInstrument)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusLinks)
        Me.Controls.Add(Me.GroupBoxPrice2)
        Me.Controls.Add(Me.GroupBoxPrice1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(250, 375)
        Me.MinimumSize = New System.Drawing.Size(250, 375)
        Me.Name = "FormSrart"
        Me.Text = " Tick v2.22"
        Me.StatusLinks.ResumeLayout(False)
        Me.GroupBoxPrice2.ResumeLayout(False)
        Me.GroupBoxPrice1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents StatusLinks As GroupBox
    Friend WithEvents GroupBoxPrice2 As GroupBox
    Friend WithEvents LabTimeTick2 As Label
    Friend WithEvents LabStreamTime2 As Label
    Friend WithEvents LabStreamPrice2 As Label
    Friend WithEvents GroupBoxPrice1 As GroupBox
    Friend WithEvents LabTimeTick1 As Label
    Friend WithEvents LabStreamTime1 As Label
    Friend WithEvents LabStreamPrice1 As Label
    Friend WithEvents TimerTicks As Timer
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents LabMemoryTimeOut As Label
    Friend WithEvents LabMemoryPriceOut As Label
    Friend WithEvents ToolHelp As ToolTip
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents LabTimeFiles As Label
    Friend WithEvents LabFilesNum As Label
    Friend WithEvents LabStream2 As Label
    Friend WithEvents LabStream1 As Label
    Friend WithEvents LabMemoryOut As Label
    Friend WithEvents LabFilesOut As Label
    Friend WithEvents DmInstrument As DomainUpDown
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents LabStartSt1 As Label
    Friend WithEvents LabFormStart As Label
    Friend WithEvents LabKeyTc As Label
    Friend WithEvents LabStartSt2 As Label
    Friend WithEvents LabFlOut As Label
    Friend WithEvents LabLoadTc As Label
    Friend WithEvents BtnConnect As Label
End Class
