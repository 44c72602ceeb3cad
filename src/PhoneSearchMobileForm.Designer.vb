<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PhoneSearchMobileForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Private mainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents searchTabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabSearch As System.Windows.Forms.TabPage
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents tabResults As System.Windows.Forms.TabPage
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents miSettings As System.Windows.Forms.MenuItem
    Friend WithEvents lstResults As System.Windows.Forms.ListBox
    Friend WithEvents txtPhone As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents txtCity As System.Windows.Forms.TextBox
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents MenuItemExit As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCoordinates As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mainMenu = New System.Windows.Forms.MainMenu()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItemExit = New System.Windows.Forms.MenuItem()
        Me.miSettings = New System.Windows.Forms.MenuItem()
        Me.searchTabControl = New System.Windows.Forms.TabControl()
        Me.tabSearch = New System.Windows.Forms.TabPage()
        Me.txtCoordinates = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.tabResults = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.lblState = New System.Windows.Forms.Label()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.txtState = New System.Windows.Forms.TextBox()
        Me.lstResults = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.searchTabControl.SuspendLayout()
        Me.tabSearch.SuspendLayout()
        Me.tabResults.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu
        '
        Me.mainMenu.MenuItems.Add(Me.MenuItem3)
        Me.mainMenu.MenuItems.Add(Me.miSettings)
        '
        'MenuItem3
        '
        Me.MenuItem3.MenuItems.Add(Me.MenuItemExit)
        Me.MenuItem3.Text = "&File"
        '
        'MenuItemExit
        '
        Me.MenuItemExit.Text = "E&xit"
        '
        'miSettings
        '
        Me.miSettings.Text = "&Settings"
        '
        'searchTabControl
        '
        Me.searchTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.searchTabControl.Controls.Add(Me.tabSearch)
        Me.searchTabControl.Controls.Add(Me.tabResults)
        Me.searchTabControl.Dock = System.Windows.Forms.DockStyle.None
        Me.searchTabControl.Location = New System.Drawing.Point(0, 0)
        Me.searchTabControl.Name = "searchTabControl"
        Me.searchTabControl.SelectedIndex = 0
        Me.searchTabControl.Size = New System.Drawing.Size(240, 185)
        Me.searchTabControl.TabIndex = 0
        '
        'tabSearch
        '
        Me.tabSearch.Controls.Add(Me.txtCoordinates)
        Me.tabSearch.Controls.Add(Me.Label2)
        Me.tabSearch.Controls.Add(Me.cmdSearch)
        Me.tabSearch.Controls.Add(Me.txtName)
        Me.tabSearch.Controls.Add(Me.lblName)
        Me.tabSearch.Location = New System.Drawing.Point(0, 0)
        Me.tabSearch.Name = "tabSearch"
        Me.tabSearch.Size = New System.Drawing.Size(240, 162)
        Me.tabSearch.Text = "Search"
        '
        'txtCoordinates
        '
        Me.txtCoordinates.Location = New System.Drawing.Point(74, 95)
        Me.txtCoordinates.Name = "txtCoordinates"
        Me.txtCoordinates.Size = New System.Drawing.Size(141, 21)
        Me.txtCoordinates.TabIndex = 8
        Me.txtCoordinates.Text = "0,0"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 20)
        Me.Label2.Text = "Location"
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(7, 54)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(208, 22)
        Me.cmdSearch.TabIndex = 5
        Me.cmdSearch.Text = "Search"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(7, 27)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(208, 21)
        Me.txtName.TabIndex = 4
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(7, 4)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(100, 20)
        Me.lblName.Text = "Name"
        '
        'tabResults
        '
        Me.tabResults.Controls.Add(Me.Panel1)
        Me.tabResults.Controls.Add(Me.lstResults)
        Me.tabResults.Location = New System.Drawing.Point(0, 0)
        Me.tabResults.Name = "tabResults"
        Me.tabResults.Size = New System.Drawing.Size(240, 162)
        Me.tabResults.Text = "Results"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblLocation)
        Me.Panel1.Controls.Add(Me.txtLocation)
        Me.Panel1.Controls.Add(Me.lblCity)
        Me.Panel1.Controls.Add(Me.lblAddress)
        Me.Panel1.Controls.Add(Me.lblState)
        Me.Panel1.Controls.Add(Me.txtCity)
        Me.Panel1.Controls.Add(Me.txtPhone)
        Me.Panel1.Controls.Add(Me.txtAddress)
        Me.Panel1.Controls.Add(Me.txtState)
        Me.Panel1.Location = New System.Drawing.Point(3, 52)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(233, 107)
        '
        'lblLocation
        '
        Me.lblLocation.Location = New System.Drawing.Point(3, 78)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(67, 20)
        Me.lblLocation.Text = "Location"
        '
        'txtLocation
        '
        Me.txtLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLocation.Location = New System.Drawing.Point(76, 77)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.ReadOnly = True
        Me.txtLocation.Size = New System.Drawing.Size(153, 21)
        Me.txtLocation.TabIndex = 10
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(3, 58)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(67, 20)
        Me.lblCity.Text = "City"
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(3, 21)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(67, 20)
        Me.lblAddress.Text = "Address"
        '
        'lblState
        '
        Me.lblState.Location = New System.Drawing.Point(3, 41)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(67, 20)
        Me.lblState.Text = "State"
        '
        'txtCity
        '
        Me.txtCity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCity.Location = New System.Drawing.Point(76, 57)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.ReadOnly = True
        Me.txtCity.Size = New System.Drawing.Size(153, 21)
        Me.txtCity.TabIndex = 8
        '
        'txtPhone
        '
        Me.txtPhone.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPhone.Location = New System.Drawing.Point(76, 0)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.ReadOnly = True
        Me.txtPhone.Size = New System.Drawing.Size(153, 21)
        Me.txtPhone.TabIndex = 2
        '
        'txtAddress
        '
        Me.txtAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress.Location = New System.Drawing.Point(76, 19)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ReadOnly = True
        Me.txtAddress.Size = New System.Drawing.Size(153, 21)
        Me.txtAddress.TabIndex = 4
        '
        'txtState
        '
        Me.txtState.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtState.Location = New System.Drawing.Point(76, 39)
        Me.txtState.Name = "txtState"
        Me.txtState.ReadOnly = True
        Me.txtState.Size = New System.Drawing.Size(153, 21)
        Me.txtState.TabIndex = 6
        '
        'lstResults
        '
        Me.lstResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstResults.Location = New System.Drawing.Point(0, 2)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(239, 44)
        Me.lstResults.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 20)
        Me.Label1.Text = "Phone"
        '
        'PhoneSearchMobileForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 188)
        Me.Controls.Add(Me.searchTabControl)
        Me.Menu = Me.mainMenu
        Me.Name = "PhoneSearchMobileForm"
        Me.Text = "Phone Search"
        Me.searchTabControl.ResumeLayout(False)
        Me.tabSearch.ResumeLayout(False)
        Me.tabResults.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
