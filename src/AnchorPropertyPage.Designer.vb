<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnchorPropertyPage
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnchorPropertyPage))
        Me.Image2 = New System.Windows.Forms.PictureBox
        Me.lblTitle2 = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.sstabAnchorProperties = New System.Windows.Forms.TabControl
        Me.TabPage0 = New System.Windows.Forms.TabPage
        Me.Label1_0 = New System.Windows.Forms.Label
        Me.Label1_14 = New System.Windows.Forms.Label
        Me.OptAnchorToElement = New System.Windows.Forms.RadioButton
        Me.OptAnchorToPage = New System.Windows.Forms.RadioButton
        Me.framePageScale = New System.Windows.Forms.GroupBox
        Me.txtPageRange = New System.Windows.Forms.TextBox
        Me.cmbAlternateType = New System.Windows.Forms.ComboBox
        Me.optMultiPageAlternate = New System.Windows.Forms.RadioButton
        Me.optMultiPageUniform = New System.Windows.Forms.RadioButton
        Me.Label1_11 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label1_2 = New System.Windows.Forms.Label
        Me.chkAnchor = New System.Windows.Forms.CheckBox
        Me.lstElementNames = New System.Windows.Forms.ListBox
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbAnchorFromAll = New System.Windows.Forms.ComboBox
        Me.cmbAnchorToAll = New System.Windows.Forms.ComboBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.chkHDistanceFieldAll = New System.Windows.Forms.CheckBox
        Me.cmbHFieldAll = New System.Windows.Forms.ComboBox
        Me.txtHDistanceAll = New System.Windows.Forms.TextBox
        Me.Label1_8 = New System.Windows.Forms.Label
        Me.Label1_7 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.txtVDistanceAll = New System.Windows.Forms.TextBox
        Me.cmbVFieldAll = New System.Windows.Forms.ComboBox
        Me.chkVDistanceFieldAll = New System.Windows.Forms.CheckBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label1_5 = New System.Windows.Forms.Label
        Me.Label1_3 = New System.Windows.Forms.Label
        Me.cmdGetCurrentXYPrimary = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label1_13 = New System.Windows.Forms.Label
        Me.cmbAnchorFromAlt = New System.Windows.Forms.ComboBox
        Me.cmbAnchorToAlt = New System.Windows.Forms.ComboBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.txtHDistanceAlt = New System.Windows.Forms.TextBox
        Me.cmbHFieldAlt = New System.Windows.Forms.ComboBox
        Me.chkHDistanceFieldAlt = New System.Windows.Forms.CheckBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label1_6 = New System.Windows.Forms.Label
        Me.Label1_4 = New System.Windows.Forms.Label
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.chkVDistanceFieldAlt = New System.Windows.Forms.CheckBox
        Me.cmbVFieldAlt = New System.Windows.Forms.ComboBox
        Me.txtVDistanceAlt = New System.Windows.Forms.TextBox
        Me.Label1_10 = New System.Windows.Forms.Label
        Me.Label1_9 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.cmdGetCurrentXYAlternate = New System.Windows.Forms.Button
        Me.cmdMakeHorizontalOpposite = New System.Windows.Forms.Button
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label1_12 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.cmbAnchorPriority = New System.Windows.Forms.ComboBox
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sstabAnchorProperties.SuspendLayout()
        Me.TabPage0.SuspendLayout()
        Me.framePageScale.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Image2
        '
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Image = CType(resources.GetObject("Image2.Image"), System.Drawing.Image)
        Me.Image2.Location = New System.Drawing.Point(10, 10)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(16, 16)
        Me.Image2.TabIndex = 15
        Me.Image2.TabStop = False
        '
        'lblTitle2
        '
        Me.lblTitle2.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle2.Location = New System.Drawing.Point(153, 10)
        Me.lblTitle2.Name = "lblTitle2"
        Me.lblTitle2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle2.Size = New System.Drawing.Size(262, 22)
        Me.lblTitle2.TabIndex = 14
        Me.lblTitle2.Text = "(some properties override Element properties.)"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(32, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(115, 17)
        Me.lblTitle.TabIndex = 13
        Me.lblTitle.Text = "Anchor Properties"
        '
        'sstabAnchorProperties
        '
        Me.sstabAnchorProperties.Controls.Add(Me.TabPage0)
        Me.sstabAnchorProperties.Controls.Add(Me.TabPage1)
        Me.sstabAnchorProperties.Controls.Add(Me.TabPage2)
        Me.sstabAnchorProperties.Controls.Add(Me.TabPage3)
        Me.sstabAnchorProperties.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sstabAnchorProperties.ItemSize = New System.Drawing.Size(42, 18)
        Me.sstabAnchorProperties.Location = New System.Drawing.Point(10, 35)
        Me.sstabAnchorProperties.Name = "sstabAnchorProperties"
        Me.sstabAnchorProperties.SelectedIndex = 0
        Me.sstabAnchorProperties.Size = New System.Drawing.Size(425, 438)
        Me.sstabAnchorProperties.TabIndex = 16
        '
        'TabPage0
        '
        Me.TabPage0.Controls.Add(Me.Label1_0)
        Me.TabPage0.Controls.Add(Me.Label1_14)
        Me.TabPage0.Controls.Add(Me.OptAnchorToElement)
        Me.TabPage0.Controls.Add(Me.OptAnchorToPage)
        Me.TabPage0.Controls.Add(Me.framePageScale)
        Me.TabPage0.Controls.Add(Me.chkAnchor)
        Me.TabPage0.Controls.Add(Me.lstElementNames)
        Me.TabPage0.Location = New System.Drawing.Point(4, 22)
        Me.TabPage0.Name = "TabPage0"
        Me.TabPage0.Size = New System.Drawing.Size(417, 412)
        Me.TabPage0.TabIndex = 0
        Me.TabPage0.Text = "Anchored To"
        Me.TabPage0.UseVisualStyleBackColor = True
        '
        'Label1_0
        '
        Me.Label1_0.BackColor = System.Drawing.Color.Transparent
        Me.Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_0.Location = New System.Drawing.Point(10, 10)
        Me.Label1_0.Name = "Label1_0"
        Me.Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_0.Size = New System.Drawing.Size(396, 41)
        Me.Label1_0.TabIndex = 17
        Me.Label1_0.Text = "Anchoring positions an elememt on the layout to an exact location with respect to" & _
            " the page or another element as the you move from page to page."
        '
        'Label1_14
        '
        Me.Label1_14.BackColor = System.Drawing.Color.Transparent
        Me.Label1_14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_14.Location = New System.Drawing.Point(125, 103)
        Me.Label1_14.Name = "Label1_14"
        Me.Label1_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_14.Size = New System.Drawing.Size(271, 17)
        Me.Label1_14.TabIndex = 81
        Me.Label1_14.Text = "- Data Frame, Index, etc. (Name must be unique)"
        '
        'OptAnchorToElement
        '
        Me.OptAnchorToElement.BackColor = System.Drawing.Color.Transparent
        Me.OptAnchorToElement.Checked = True
        Me.OptAnchorToElement.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptAnchorToElement.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptAnchorToElement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptAnchorToElement.Location = New System.Drawing.Point(21, 102)
        Me.OptAnchorToElement.Name = "OptAnchorToElement"
        Me.OptAnchorToElement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptAnchorToElement.Size = New System.Drawing.Size(105, 17)
        Me.OptAnchorToElement.TabIndex = 22
        Me.OptAnchorToElement.TabStop = True
        Me.OptAnchorToElement.Text = "Page Element:"
        Me.OptAnchorToElement.UseVisualStyleBackColor = False
        '
        'OptAnchorToPage
        '
        Me.OptAnchorToPage.BackColor = System.Drawing.Color.Transparent
        Me.OptAnchorToPage.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptAnchorToPage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptAnchorToPage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptAnchorToPage.Location = New System.Drawing.Point(21, 78)
        Me.OptAnchorToPage.Name = "OptAnchorToPage"
        Me.OptAnchorToPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptAnchorToPage.Size = New System.Drawing.Size(177, 17)
        Me.OptAnchorToPage.TabIndex = 23
        Me.OptAnchorToPage.Text = "Page"
        Me.OptAnchorToPage.UseVisualStyleBackColor = False
        '
        'framePageScale
        '
        Me.framePageScale.BackColor = System.Drawing.Color.Transparent
        Me.framePageScale.Controls.Add(Me.txtPageRange)
        Me.framePageScale.Controls.Add(Me.cmbAlternateType)
        Me.framePageScale.Controls.Add(Me.optMultiPageAlternate)
        Me.framePageScale.Controls.Add(Me.optMultiPageUniform)
        Me.framePageScale.Controls.Add(Me.Label1_11)
        Me.framePageScale.Controls.Add(Me.Label6)
        Me.framePageScale.Controls.Add(Me.Label1_2)
        Me.framePageScale.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.framePageScale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.framePageScale.Location = New System.Drawing.Point(21, 270)
        Me.framePageScale.Name = "framePageScale"
        Me.framePageScale.Padding = New System.Windows.Forms.Padding(0)
        Me.framePageScale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framePageScale.Size = New System.Drawing.Size(385, 129)
        Me.framePageScale.TabIndex = 24
        Me.framePageScale.TabStop = False
        Me.framePageScale.Text = "Multi-Page Settings"
        '
        'txtPageRange
        '
        Me.txtPageRange.AcceptsReturn = True
        Me.txtPageRange.BackColor = System.Drawing.SystemColors.Window
        Me.txtPageRange.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPageRange.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPageRange.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPageRange.Location = New System.Drawing.Point(136, 85)
        Me.txtPageRange.MaxLength = 0
        Me.txtPageRange.Name = "txtPageRange"
        Me.txtPageRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPageRange.Size = New System.Drawing.Size(239, 20)
        Me.txtPageRange.TabIndex = 70
        Me.txtPageRange.Text = "Text1"
        '
        'cmbAlternateType
        '
        Me.cmbAlternateType.BackColor = System.Drawing.SystemColors.Window
        Me.cmbAlternateType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbAlternateType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAlternateType.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAlternateType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbAlternateType.Location = New System.Drawing.Point(249, 56)
        Me.cmbAlternateType.Name = "cmbAlternateType"
        Me.cmbAlternateType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbAlternateType.Size = New System.Drawing.Size(123, 22)
        Me.cmbAlternateType.TabIndex = 69
        '
        'optMultiPageAlternate
        '
        Me.optMultiPageAlternate.BackColor = System.Drawing.Color.Transparent
        Me.optMultiPageAlternate.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMultiPageAlternate.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMultiPageAlternate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMultiPageAlternate.Location = New System.Drawing.Point(24, 58)
        Me.optMultiPageAlternate.Name = "optMultiPageAlternate"
        Me.optMultiPageAlternate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMultiPageAlternate.Size = New System.Drawing.Size(221, 17)
        Me.optMultiPageAlternate.TabIndex = 26
        Me.optMultiPageAlternate.TabStop = True
        Me.optMultiPageAlternate.Text = "Use alternate anchor settings for:"
        Me.optMultiPageAlternate.UseVisualStyleBackColor = False
        '
        'optMultiPageUniform
        '
        Me.optMultiPageUniform.BackColor = System.Drawing.Color.Transparent
        Me.optMultiPageUniform.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMultiPageUniform.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMultiPageUniform.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMultiPageUniform.Location = New System.Drawing.Point(24, 32)
        Me.optMultiPageUniform.Name = "optMultiPageUniform"
        Me.optMultiPageUniform.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMultiPageUniform.Size = New System.Drawing.Size(283, 17)
        Me.optMultiPageUniform.TabIndex = 25
        Me.optMultiPageUniform.TabStop = True
        Me.optMultiPageUniform.Text = "Use the same anchor settings on all pages"
        Me.optMultiPageUniform.UseVisualStyleBackColor = False
        '
        'Label1_11
        '
        Me.Label1_11.BackColor = System.Drawing.Color.Transparent
        Me.Label1_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_11.Location = New System.Drawing.Point(136, 109)
        Me.Label1_11.Name = "Label1_11"
        Me.Label1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_11.Size = New System.Drawing.Size(138, 14)
        Me.Label1_11.TabIndex = 72
        Me.Label1_11.Text = "For example, 1,3,5-12"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(56, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(81, 17)
        Me.Label6.TabIndex = 71
        Me.Label6.Text = "Page Range:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1_2
        '
        Me.Label1_2.BackColor = System.Drawing.Color.Transparent
        Me.Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_2.Location = New System.Drawing.Point(16, 16)
        Me.Label1_2.Name = "Label1_2"
        Me.Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_2.Size = New System.Drawing.Size(345, 17)
        Me.Label1_2.TabIndex = 27
        Me.Label1_2.Text = "If the layout has more than one page (map series and books):"
        '
        'chkAnchor
        '
        Me.chkAnchor.BackColor = System.Drawing.Color.Transparent
        Me.chkAnchor.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAnchor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnchor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAnchor.Location = New System.Drawing.Point(13, 54)
        Me.chkAnchor.Name = "chkAnchor"
        Me.chkAnchor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAnchor.Size = New System.Drawing.Size(185, 17)
        Me.chkAnchor.TabIndex = 68
        Me.chkAnchor.Text = "Anchor this element to the:"
        Me.chkAnchor.UseVisualStyleBackColor = False
        '
        'lstElementNames
        '
        Me.lstElementNames.BackColor = System.Drawing.SystemColors.Window
        Me.lstElementNames.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstElementNames.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstElementNames.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstElementNames.ItemHeight = 14
        Me.lstElementNames.Location = New System.Drawing.Point(45, 127)
        Me.lstElementNames.Name = "lstElementNames"
        Me.lstElementNames.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstElementNames.Size = New System.Drawing.Size(361, 130)
        Me.lstElementNames.TabIndex = 73
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.cmbAnchorFromAll)
        Me.TabPage1.Controls.Add(Me.cmbAnchorToAll)
        Me.TabPage1.Controls.Add(Me.Frame2)
        Me.TabPage1.Controls.Add(Me.Frame3)
        Me.TabPage1.Controls.Add(Me.cmdGetCurrentXYPrimary)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(417, 412)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = "Primary Anchor"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(10, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(65, 17)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Anchor the"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(249, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(113, 17)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "of this element"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(25, 42)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(49, 17)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "to the"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(249, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(145, 17)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "page / selected element."
        '
        'cmbAnchorFromAll
        '
        Me.cmbAnchorFromAll.BackColor = System.Drawing.SystemColors.Window
        Me.cmbAnchorFromAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbAnchorFromAll.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAnchorFromAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAnchorFromAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbAnchorFromAll.Items.AddRange(New Object() {"Upper Left", "Upper Center", "Upper Right", "Center Left", "Center", "Center Right", "Lower Left", "Lower Center", "Lower Right"})
        Me.cmbAnchorFromAll.Location = New System.Drawing.Point(81, 10)
        Me.cmbAnchorFromAll.Name = "cmbAnchorFromAll"
        Me.cmbAnchorFromAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbAnchorFromAll.Size = New System.Drawing.Size(157, 22)
        Me.cmbAnchorFromAll.TabIndex = 29
        '
        'cmbAnchorToAll
        '
        Me.cmbAnchorToAll.BackColor = System.Drawing.SystemColors.Window
        Me.cmbAnchorToAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbAnchorToAll.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAnchorToAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAnchorToAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbAnchorToAll.Items.AddRange(New Object() {"Upper Left", "Upper Center", "Upper Right", "Center Left", "Center", "Center Right", "Lower Left", "Lower Center", "Lower Right"})
        Me.cmbAnchorToAll.Location = New System.Drawing.Point(81, 42)
        Me.cmbAnchorToAll.Name = "cmbAnchorToAll"
        Me.cmbAnchorToAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbAnchorToAll.Size = New System.Drawing.Size(159, 22)
        Me.cmbAnchorToAll.TabIndex = 32
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.chkHDistanceFieldAll)
        Me.Frame2.Controls.Add(Me.cmbHFieldAll)
        Me.Frame2.Controls.Add(Me.txtHDistanceAll)
        Me.Frame2.Controls.Add(Me.Label1_8)
        Me.Frame2.Controls.Add(Me.Label1_7)
        Me.Frame2.Controls.Add(Me.Label22)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(10, 83)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(385, 129)
        Me.Frame2.TabIndex = 34
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Horizontal Positioning ( X )"
        '
        'chkHDistanceFieldAll
        '
        Me.chkHDistanceFieldAll.BackColor = System.Drawing.Color.Transparent
        Me.chkHDistanceFieldAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHDistanceFieldAll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHDistanceFieldAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHDistanceFieldAll.Location = New System.Drawing.Point(19, 80)
        Me.chkHDistanceFieldAll.Name = "chkHDistanceFieldAll"
        Me.chkHDistanceFieldAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHDistanceFieldAll.Size = New System.Drawing.Size(161, 17)
        Me.chkHDistanceFieldAll.TabIndex = 39
        Me.chkHDistanceFieldAll.Text = "Get disatance from field:"
        Me.chkHDistanceFieldAll.UseVisualStyleBackColor = False
        '
        'cmbHFieldAll
        '
        Me.cmbHFieldAll.BackColor = System.Drawing.SystemColors.Window
        Me.cmbHFieldAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbHFieldAll.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHFieldAll.Enabled = False
        Me.cmbHFieldAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbHFieldAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbHFieldAll.Location = New System.Drawing.Point(185, 77)
        Me.cmbHFieldAll.Name = "cmbHFieldAll"
        Me.cmbHFieldAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbHFieldAll.Size = New System.Drawing.Size(167, 22)
        Me.cmbHFieldAll.TabIndex = 38
        '
        'txtHDistanceAll
        '
        Me.txtHDistanceAll.AcceptsReturn = True
        Me.txtHDistanceAll.BackColor = System.Drawing.SystemColors.Window
        Me.txtHDistanceAll.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHDistanceAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHDistanceAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHDistanceAll.Location = New System.Drawing.Point(271, 20)
        Me.txtHDistanceAll.MaxLength = 0
        Me.txtHDistanceAll.Name = "txtHDistanceAll"
        Me.txtHDistanceAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHDistanceAll.Size = New System.Drawing.Size(57, 20)
        Me.txtHDistanceAll.TabIndex = 35
        Me.txtHDistanceAll.Text = "Text1"
        '
        'Label1_8
        '
        Me.Label1_8.BackColor = System.Drawing.Color.Transparent
        Me.Label1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_8.Location = New System.Drawing.Point(32, 105)
        Me.Label1_8.Name = "Label1_8"
        Me.Label1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_8.Size = New System.Drawing.Size(343, 17)
        Me.Label1_8.TabIndex = 40
        Me.Label1_8.Text = "(This option is only available if anchoring to a Map Series frame)"
        '
        'Label1_7
        '
        Me.Label1_7.BackColor = System.Drawing.Color.Transparent
        Me.Label1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_7.Location = New System.Drawing.Point(16, 40)
        Me.Label1_7.Name = "Label1_7"
        Me.Label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_7.Size = New System.Drawing.Size(359, 35)
        Me.Label1_7.TabIndex = 37
        Me.Label1_7.Text = "(positive numbers move element to the right, negative numbers to the left)"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(16, 20)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(249, 17)
        Me.Label22.TabIndex = 36
        Me.Label22.Text = "Horizontal distance between anchor points:"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.txtVDistanceAll)
        Me.Frame3.Controls.Add(Me.cmbVFieldAll)
        Me.Frame3.Controls.Add(Me.chkVDistanceFieldAll)
        Me.Frame3.Controls.Add(Me.Label16)
        Me.Frame3.Controls.Add(Me.Label1_5)
        Me.Frame3.Controls.Add(Me.Label1_3)
        Me.Frame3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(10, 218)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(385, 129)
        Me.Frame3.TabIndex = 41
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Vertical Positioning ( Y )"
        '
        'txtVDistanceAll
        '
        Me.txtVDistanceAll.AcceptsReturn = True
        Me.txtVDistanceAll.BackColor = System.Drawing.SystemColors.Window
        Me.txtVDistanceAll.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVDistanceAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVDistanceAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtVDistanceAll.Location = New System.Drawing.Point(263, 22)
        Me.txtVDistanceAll.MaxLength = 0
        Me.txtVDistanceAll.Name = "txtVDistanceAll"
        Me.txtVDistanceAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtVDistanceAll.Size = New System.Drawing.Size(57, 20)
        Me.txtVDistanceAll.TabIndex = 44
        Me.txtVDistanceAll.Text = "Text1"
        '
        'cmbVFieldAll
        '
        Me.cmbVFieldAll.BackColor = System.Drawing.SystemColors.Window
        Me.cmbVFieldAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbVFieldAll.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVFieldAll.Enabled = False
        Me.cmbVFieldAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbVFieldAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbVFieldAll.Location = New System.Drawing.Point(186, 68)
        Me.cmbVFieldAll.Name = "cmbVFieldAll"
        Me.cmbVFieldAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbVFieldAll.Size = New System.Drawing.Size(167, 22)
        Me.cmbVFieldAll.TabIndex = 43
        '
        'chkVDistanceFieldAll
        '
        Me.chkVDistanceFieldAll.BackColor = System.Drawing.Color.Transparent
        Me.chkVDistanceFieldAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVDistanceFieldAll.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVDistanceFieldAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVDistanceFieldAll.Location = New System.Drawing.Point(19, 68)
        Me.chkVDistanceFieldAll.Name = "chkVDistanceFieldAll"
        Me.chkVDistanceFieldAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVDistanceFieldAll.Size = New System.Drawing.Size(161, 17)
        Me.chkVDistanceFieldAll.TabIndex = 42
        Me.chkVDistanceFieldAll.Text = "Get disatance from field:"
        Me.chkVDistanceFieldAll.UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(16, 22)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(241, 17)
        Me.Label16.TabIndex = 47
        Me.Label16.Text = "Vertical distance between anchor points:"
        '
        'Label1_5
        '
        Me.Label1_5.BackColor = System.Drawing.Color.Transparent
        Me.Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_5.Location = New System.Drawing.Point(16, 48)
        Me.Label1_5.Name = "Label1_5"
        Me.Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_5.Size = New System.Drawing.Size(359, 17)
        Me.Label1_5.TabIndex = 46
        Me.Label1_5.Text = "(positive numbers move element up, negative numbers down)"
        '
        'Label1_3
        '
        Me.Label1_3.BackColor = System.Drawing.Color.Transparent
        Me.Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_3.Location = New System.Drawing.Point(32, 93)
        Me.Label1_3.Name = "Label1_3"
        Me.Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_3.Size = New System.Drawing.Size(343, 17)
        Me.Label1_3.TabIndex = 45
        Me.Label1_3.Text = "(This option is only available if anchoring to a Map Series frame)"
        '
        'cmdGetCurrentXYPrimary
        '
        Me.cmdGetCurrentXYPrimary.BackColor = System.Drawing.Color.Transparent
        Me.cmdGetCurrentXYPrimary.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGetCurrentXYPrimary.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGetCurrentXYPrimary.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGetCurrentXYPrimary.Location = New System.Drawing.Point(226, 353)
        Me.cmdGetCurrentXYPrimary.Name = "cmdGetCurrentXYPrimary"
        Me.cmdGetCurrentXYPrimary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGetCurrentXYPrimary.Size = New System.Drawing.Size(168, 24)
        Me.cmdGetCurrentXYPrimary.TabIndex = 77
        Me.cmdGetCurrentXYPrimary.Text = "Get Current X and Y Distances"
        Me.cmdGetCurrentXYPrimary.UseVisualStyleBackColor = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.Label26)
        Me.TabPage2.Controls.Add(Me.Label27)
        Me.TabPage2.Controls.Add(Me.Label29)
        Me.TabPage2.Controls.Add(Me.Label1_13)
        Me.TabPage2.Controls.Add(Me.cmbAnchorFromAlt)
        Me.TabPage2.Controls.Add(Me.cmbAnchorToAlt)
        Me.TabPage2.Controls.Add(Me.Frame4)
        Me.TabPage2.Controls.Add(Me.Frame5)
        Me.TabPage2.Controls.Add(Me.cmdGetCurrentXYAlternate)
        Me.TabPage2.Controls.Add(Me.cmdMakeHorizontalOpposite)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(417, 412)
        Me.TabPage2.TabIndex = 2
        Me.TabPage2.Text = "Alternate Anchor"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(10, 10)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(65, 17)
        Me.Label17.TabIndex = 48
        Me.Label17.Text = "Anchor the"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(249, 10)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(113, 17)
        Me.Label26.TabIndex = 50
        Me.Label26.Text = "of this element"
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(25, 42)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(49, 17)
        Me.Label27.TabIndex = 51
        Me.Label27.Text = "to the"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(249, 42)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(145, 17)
        Me.Label29.TabIndex = 53
        Me.Label29.Text = "page / selected element."
        '
        'Label1_13
        '
        Me.Label1_13.BackColor = System.Drawing.Color.Transparent
        Me.Label1_13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_13.Location = New System.Drawing.Point(10, 379)
        Me.Label1_13.Name = "Label1_13"
        Me.Label1_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_13.Size = New System.Drawing.Size(383, 17)
        Me.Label1_13.TabIndex = 80
        Me.Label1_13.Text = "Use Horizontal Opposite to setup alternate anchor for two-sided printing."
        '
        'cmbAnchorFromAlt
        '
        Me.cmbAnchorFromAlt.BackColor = System.Drawing.SystemColors.Window
        Me.cmbAnchorFromAlt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbAnchorFromAlt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAnchorFromAlt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAnchorFromAlt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbAnchorFromAlt.Items.AddRange(New Object() {"Upper Left", "Upper Center", "Upper Right", "Center Left", "Center", "Center Right", "Lower Left", "Lower Center", "Lower Right"})
        Me.cmbAnchorFromAlt.Location = New System.Drawing.Point(81, 10)
        Me.cmbAnchorFromAlt.Name = "cmbAnchorFromAlt"
        Me.cmbAnchorFromAlt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbAnchorFromAlt.Size = New System.Drawing.Size(157, 22)
        Me.cmbAnchorFromAlt.TabIndex = 49
        '
        'cmbAnchorToAlt
        '
        Me.cmbAnchorToAlt.BackColor = System.Drawing.SystemColors.Window
        Me.cmbAnchorToAlt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbAnchorToAlt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAnchorToAlt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAnchorToAlt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbAnchorToAlt.Items.AddRange(New Object() {"Upper Left", "Upper Center", "Upper Right", "Center Left", "Center", "Center Right", "Lower Left", "Lower Center", "Lower Right"})
        Me.cmbAnchorToAlt.Location = New System.Drawing.Point(81, 42)
        Me.cmbAnchorToAlt.Name = "cmbAnchorToAlt"
        Me.cmbAnchorToAlt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbAnchorToAlt.Size = New System.Drawing.Size(159, 22)
        Me.cmbAnchorToAlt.TabIndex = 52
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.Transparent
        Me.Frame4.Controls.Add(Me.txtHDistanceAlt)
        Me.Frame4.Controls.Add(Me.cmbHFieldAlt)
        Me.Frame4.Controls.Add(Me.chkHDistanceFieldAlt)
        Me.Frame4.Controls.Add(Me.Label30)
        Me.Frame4.Controls.Add(Me.Label1_6)
        Me.Frame4.Controls.Add(Me.Label1_4)
        Me.Frame4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(10, 83)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(385, 129)
        Me.Frame4.TabIndex = 54
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Horizontal Positioning ( X )"
        '
        'txtHDistanceAlt
        '
        Me.txtHDistanceAlt.AcceptsReturn = True
        Me.txtHDistanceAlt.BackColor = System.Drawing.SystemColors.Window
        Me.txtHDistanceAlt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHDistanceAlt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHDistanceAlt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHDistanceAlt.Location = New System.Drawing.Point(271, 20)
        Me.txtHDistanceAlt.MaxLength = 0
        Me.txtHDistanceAlt.Name = "txtHDistanceAlt"
        Me.txtHDistanceAlt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHDistanceAlt.Size = New System.Drawing.Size(57, 20)
        Me.txtHDistanceAlt.TabIndex = 57
        Me.txtHDistanceAlt.Text = "Text1"
        '
        'cmbHFieldAlt
        '
        Me.cmbHFieldAlt.BackColor = System.Drawing.SystemColors.Window
        Me.cmbHFieldAlt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbHFieldAlt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHFieldAlt.Enabled = False
        Me.cmbHFieldAlt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbHFieldAlt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbHFieldAlt.Location = New System.Drawing.Point(185, 77)
        Me.cmbHFieldAlt.Name = "cmbHFieldAlt"
        Me.cmbHFieldAlt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbHFieldAlt.Size = New System.Drawing.Size(167, 22)
        Me.cmbHFieldAlt.TabIndex = 56
        '
        'chkHDistanceFieldAlt
        '
        Me.chkHDistanceFieldAlt.BackColor = System.Drawing.Color.Transparent
        Me.chkHDistanceFieldAlt.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHDistanceFieldAlt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHDistanceFieldAlt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHDistanceFieldAlt.Location = New System.Drawing.Point(19, 80)
        Me.chkHDistanceFieldAlt.Name = "chkHDistanceFieldAlt"
        Me.chkHDistanceFieldAlt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHDistanceFieldAlt.Size = New System.Drawing.Size(161, 17)
        Me.chkHDistanceFieldAlt.TabIndex = 55
        Me.chkHDistanceFieldAlt.Text = "Get disatance from field:"
        Me.chkHDistanceFieldAlt.UseVisualStyleBackColor = False
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(16, 20)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(249, 17)
        Me.Label30.TabIndex = 60
        Me.Label30.Text = "Horizontal distance between anchor points:"
        '
        'Label1_6
        '
        Me.Label1_6.BackColor = System.Drawing.Color.Transparent
        Me.Label1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_6.Location = New System.Drawing.Point(16, 40)
        Me.Label1_6.Name = "Label1_6"
        Me.Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_6.Size = New System.Drawing.Size(359, 32)
        Me.Label1_6.TabIndex = 59
        Me.Label1_6.Text = "(positive numbers move element to the right, negative numbers to the left)"
        '
        'Label1_4
        '
        Me.Label1_4.BackColor = System.Drawing.Color.Transparent
        Me.Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_4.Location = New System.Drawing.Point(32, 105)
        Me.Label1_4.Name = "Label1_4"
        Me.Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_4.Size = New System.Drawing.Size(327, 17)
        Me.Label1_4.TabIndex = 58
        Me.Label1_4.Text = "(This option is only available if anchoring to a Map Series frame)"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.Transparent
        Me.Frame5.Controls.Add(Me.chkVDistanceFieldAlt)
        Me.Frame5.Controls.Add(Me.cmbVFieldAlt)
        Me.Frame5.Controls.Add(Me.txtVDistanceAlt)
        Me.Frame5.Controls.Add(Me.Label1_10)
        Me.Frame5.Controls.Add(Me.Label1_9)
        Me.Frame5.Controls.Add(Me.Label31)
        Me.Frame5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(10, 218)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(385, 129)
        Me.Frame5.TabIndex = 61
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Vertical Positioning ( Y )"
        '
        'chkVDistanceFieldAlt
        '
        Me.chkVDistanceFieldAlt.BackColor = System.Drawing.Color.Transparent
        Me.chkVDistanceFieldAlt.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVDistanceFieldAlt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVDistanceFieldAlt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVDistanceFieldAlt.Location = New System.Drawing.Point(19, 68)
        Me.chkVDistanceFieldAlt.Name = "chkVDistanceFieldAlt"
        Me.chkVDistanceFieldAlt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVDistanceFieldAlt.Size = New System.Drawing.Size(161, 17)
        Me.chkVDistanceFieldAlt.TabIndex = 64
        Me.chkVDistanceFieldAlt.Text = "Get disatance from field:"
        Me.chkVDistanceFieldAlt.UseVisualStyleBackColor = False
        '
        'cmbVFieldAlt
        '
        Me.cmbVFieldAlt.BackColor = System.Drawing.SystemColors.Window
        Me.cmbVFieldAlt.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbVFieldAlt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVFieldAlt.Enabled = False
        Me.cmbVFieldAlt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbVFieldAlt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbVFieldAlt.Location = New System.Drawing.Point(186, 68)
        Me.cmbVFieldAlt.Name = "cmbVFieldAlt"
        Me.cmbVFieldAlt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbVFieldAlt.Size = New System.Drawing.Size(167, 22)
        Me.cmbVFieldAlt.TabIndex = 63
        '
        'txtVDistanceAlt
        '
        Me.txtVDistanceAlt.AcceptsReturn = True
        Me.txtVDistanceAlt.BackColor = System.Drawing.SystemColors.Window
        Me.txtVDistanceAlt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVDistanceAlt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVDistanceAlt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtVDistanceAlt.Location = New System.Drawing.Point(263, 22)
        Me.txtVDistanceAlt.MaxLength = 0
        Me.txtVDistanceAlt.Name = "txtVDistanceAlt"
        Me.txtVDistanceAlt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtVDistanceAlt.Size = New System.Drawing.Size(57, 20)
        Me.txtVDistanceAlt.TabIndex = 62
        Me.txtVDistanceAlt.Text = "Text1"
        '
        'Label1_10
        '
        Me.Label1_10.BackColor = System.Drawing.Color.Transparent
        Me.Label1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_10.Location = New System.Drawing.Point(32, 93)
        Me.Label1_10.Name = "Label1_10"
        Me.Label1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_10.Size = New System.Drawing.Size(327, 17)
        Me.Label1_10.TabIndex = 67
        Me.Label1_10.Text = "(This option is only available if anchoring to a Map Series frame)"
        '
        'Label1_9
        '
        Me.Label1_9.BackColor = System.Drawing.Color.Transparent
        Me.Label1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_9.Location = New System.Drawing.Point(16, 48)
        Me.Label1_9.Name = "Label1_9"
        Me.Label1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_9.Size = New System.Drawing.Size(359, 17)
        Me.Label1_9.TabIndex = 66
        Me.Label1_9.Text = "(positive numbers move element up, negative numbers down)"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(16, 22)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(241, 17)
        Me.Label31.TabIndex = 65
        Me.Label31.Text = "Vertical distance between anchor points:"
        '
        'cmdGetCurrentXYAlternate
        '
        Me.cmdGetCurrentXYAlternate.BackColor = System.Drawing.Color.Transparent
        Me.cmdGetCurrentXYAlternate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGetCurrentXYAlternate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGetCurrentXYAlternate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGetCurrentXYAlternate.Location = New System.Drawing.Point(226, 353)
        Me.cmdGetCurrentXYAlternate.Name = "cmdGetCurrentXYAlternate"
        Me.cmdGetCurrentXYAlternate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGetCurrentXYAlternate.Size = New System.Drawing.Size(168, 24)
        Me.cmdGetCurrentXYAlternate.TabIndex = 78
        Me.cmdGetCurrentXYAlternate.Text = "Get Current X and Y Distances"
        Me.cmdGetCurrentXYAlternate.UseVisualStyleBackColor = False
        '
        'cmdMakeHorizontalOpposite
        '
        Me.cmdMakeHorizontalOpposite.BackColor = System.Drawing.Color.Transparent
        Me.cmdMakeHorizontalOpposite.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMakeHorizontalOpposite.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMakeHorizontalOpposite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMakeHorizontalOpposite.Location = New System.Drawing.Point(10, 353)
        Me.cmdMakeHorizontalOpposite.Name = "cmdMakeHorizontalOpposite"
        Me.cmdMakeHorizontalOpposite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMakeHorizontalOpposite.Size = New System.Drawing.Size(212, 24)
        Me.cmdMakeHorizontalOpposite.TabIndex = 79
        Me.cmdMakeHorizontalOpposite.Text = "Setup as Horizontal Opposite of Primary"
        Me.cmdMakeHorizontalOpposite.UseVisualStyleBackColor = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label1_12)
        Me.TabPage3.Controls.Add(Me.Label32)
        Me.TabPage3.Controls.Add(Me.cmbAnchorPriority)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(417, 412)
        Me.TabPage3.TabIndex = 3
        Me.TabPage3.Text = "Options"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label1_12
        '
        Me.Label1_12.BackColor = System.Drawing.Color.Transparent
        Me.Label1_12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1_12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_12.Location = New System.Drawing.Point(10, 10)
        Me.Label1_12.Name = "Label1_12"
        Me.Label1_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1_12.Size = New System.Drawing.Size(387, 86)
        Me.Label1_12.TabIndex = 74
        Me.Label1_12.Text = resources.GetString("Label1_12.Text")
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(10, 107)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(113, 17)
        Me.Label32.TabIndex = 76
        Me.Label32.Text = "Anchor Priority:"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbAnchorPriority
        '
        Me.cmbAnchorPriority.BackColor = System.Drawing.SystemColors.Window
        Me.cmbAnchorPriority.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbAnchorPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAnchorPriority.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAnchorPriority.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbAnchorPriority.Items.AddRange(New Object() {"Upper Left", "Upper Center", "Upper Right", "Center Left", "Center", "Center Right", "Lower Left", "Lower Center", "Lower Right"})
        Me.cmbAnchorPriority.Location = New System.Drawing.Point(127, 104)
        Me.cmbAnchorPriority.Name = "cmbAnchorPriority"
        Me.cmbAnchorPriority.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbAnchorPriority.Size = New System.Drawing.Size(125, 22)
        Me.cmbAnchorPriority.TabIndex = 75
        '
        'AnchorPropertyPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.sstabAnchorProperties)
        Me.Controls.Add(Me.Image2)
        Me.Controls.Add(Me.lblTitle2)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "AnchorPropertyPage"
        Me.Size = New System.Drawing.Size(442, 482)
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sstabAnchorProperties.ResumeLayout(False)
        Me.TabPage0.ResumeLayout(False)
        Me.framePageScale.ResumeLayout(False)
        Me.framePageScale.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Image2 As System.Windows.Forms.PictureBox
    Public WithEvents lblTitle2 As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents sstabAnchorProperties As System.Windows.Forms.TabControl
    Public WithEvents TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents Label1_0 As System.Windows.Forms.Label
    Public WithEvents Label1_14 As System.Windows.Forms.Label
    Public WithEvents OptAnchorToElement As System.Windows.Forms.RadioButton
    Public WithEvents OptAnchorToPage As System.Windows.Forms.RadioButton
    Public WithEvents framePageScale As System.Windows.Forms.GroupBox
    Public WithEvents txtPageRange As System.Windows.Forms.TextBox
    Public WithEvents cmbAlternateType As System.Windows.Forms.ComboBox
    Public WithEvents optMultiPageAlternate As System.Windows.Forms.RadioButton
    Public WithEvents optMultiPageUniform As System.Windows.Forms.RadioButton
    Public WithEvents Label1_11 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label1_2 As System.Windows.Forms.Label
    Public WithEvents chkAnchor As System.Windows.Forms.CheckBox
    Public WithEvents lstElementNames As System.Windows.Forms.ListBox
    Public WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents cmbAnchorFromAll As System.Windows.Forms.ComboBox
    Public WithEvents cmbAnchorToAll As System.Windows.Forms.ComboBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents chkHDistanceFieldAll As System.Windows.Forms.CheckBox
    Public WithEvents cmbHFieldAll As System.Windows.Forms.ComboBox
    Public WithEvents txtHDistanceAll As System.Windows.Forms.TextBox
    Public WithEvents Label1_8 As System.Windows.Forms.Label
    Public WithEvents Label1_7 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents txtVDistanceAll As System.Windows.Forms.TextBox
    Public WithEvents cmbVFieldAll As System.Windows.Forms.ComboBox
    Public WithEvents chkVDistanceFieldAll As System.Windows.Forms.CheckBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label1_5 As System.Windows.Forms.Label
    Public WithEvents Label1_3 As System.Windows.Forms.Label
    Public WithEvents cmdGetCurrentXYPrimary As System.Windows.Forms.Button
    Public WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents Label1_13 As System.Windows.Forms.Label
    Public WithEvents cmbAnchorFromAlt As System.Windows.Forms.ComboBox
    Public WithEvents cmbAnchorToAlt As System.Windows.Forms.ComboBox
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents txtHDistanceAlt As System.Windows.Forms.TextBox
    Public WithEvents cmbHFieldAlt As System.Windows.Forms.ComboBox
    Public WithEvents chkHDistanceFieldAlt As System.Windows.Forms.CheckBox
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents Label1_6 As System.Windows.Forms.Label
    Public WithEvents Label1_4 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents chkVDistanceFieldAlt As System.Windows.Forms.CheckBox
    Public WithEvents cmbVFieldAlt As System.Windows.Forms.ComboBox
    Public WithEvents txtVDistanceAlt As System.Windows.Forms.TextBox
    Public WithEvents Label1_10 As System.Windows.Forms.Label
    Public WithEvents Label1_9 As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents cmdGetCurrentXYAlternate As System.Windows.Forms.Button
    Public WithEvents cmdMakeHorizontalOpposite As System.Windows.Forms.Button
    Public WithEvents TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents Label1_12 As System.Windows.Forms.Label
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents cmbAnchorPriority As System.Windows.Forms.ComboBox

End Class
