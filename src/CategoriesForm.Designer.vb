<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CategoriesForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CategoriesForm))
        Me.AppSubCheck = New System.Windows.Forms.CheckBox()
        Me.AppMainCheck = New System.Windows.Forms.CheckBox()
        Me.GameSubCheck = New System.Windows.Forms.CheckBox()
        Me.GameMainCheck = New System.Windows.Forms.CheckBox()
        Me.WidgetsSecondaryInput = New System.Windows.Forms.TextBox()
        Me.WidgetsSecondaryLabel = New System.Windows.Forms.Label()
        Me.RacingInput = New System.Windows.Forms.TextBox()
        Me.SportsGamesInput = New System.Windows.Forms.TextBox()
        Me.RacingLabel = New System.Windows.Forms.Label()
        Me.SportsGamesLabel = New System.Windows.Forms.Label()
        Me.LiveWallpaperSecondaryInput = New System.Windows.Forms.TextBox()
        Me.LiveWallpaperSecondaryLabel = New System.Windows.Forms.Label()
        Me.CardsCasinoInput = New System.Windows.Forms.TextBox()
        Me.CardsCasinoLabel = New System.Windows.Forms.Label()
        Me.ArcadeActionInput = New System.Windows.Forms.TextBox()
        Me.BrainPuzzleInput = New System.Windows.Forms.TextBox()
        Me.ArcadeActionLabel = New System.Windows.Forms.Label()
        Me.CasualInput = New System.Windows.Forms.TextBox()
        Me.BrainPuzzleLabel = New System.Windows.Forms.Label()
        Me.CasualLabel = New System.Windows.Forms.Label()
        Me.GamesInput = New System.Windows.Forms.TextBox()
        Me.GamesLabel = New System.Windows.Forms.Label()
        Me.WidgetsFinalInput = New System.Windows.Forms.TextBox()
        Me.SportsInput = New System.Windows.Forms.TextBox()
        Me.WidgetsFinalLabel = New System.Windows.Forms.Label()
        Me.SportsLabel = New System.Windows.Forms.Label()
        Me.ToolsInput = New System.Windows.Forms.TextBox()
        Me.TravelLocalInput = New System.Windows.Forms.TextBox()
        Me.PhotographyInput = New System.Windows.Forms.TextBox()
        Me.ToolsLabel = New System.Windows.Forms.Label()
        Me.ShoppingInput = New System.Windows.Forms.TextBox()
        Me.WeatherInput = New System.Windows.Forms.TextBox()
        Me.PhotographyLabel = New System.Windows.Forms.Label()
        Me.SocialInput = New System.Windows.Forms.TextBox()
        Me.TravelLocalLabel = New System.Windows.Forms.Label()
        Me.NewsMagazinesInput = New System.Windows.Forms.TextBox()
        Me.ShoppingLabel = New System.Windows.Forms.Label()
        Me.WeatherLabel = New System.Windows.Forms.Label()
        Me.PersonalizationInput = New System.Windows.Forms.TextBox()
        Me.SocialLabel = New System.Windows.Forms.Label()
        Me.TransportationInput = New System.Windows.Forms.TextBox()
        Me.NewsMagazinesLabel = New System.Windows.Forms.Label()
        Me.ProductivityInput = New System.Windows.Forms.TextBox()
        Me.TransportationLabel = New System.Windows.Forms.Label()
        Me.PersonalizationLabel = New System.Windows.Forms.Label()
        Me.ProductivityLabel = New System.Windows.Forms.Label()
        Me.MusicAudioInput = New System.Windows.Forms.TextBox()
        Me.MedicalInput = New System.Windows.Forms.TextBox()
        Me.MusicAudioLabel = New System.Windows.Forms.Label()
        Me.MediaVideoInput = New System.Windows.Forms.TextBox()
        Me.MedicalLabel = New System.Windows.Forms.Label()
        Me.FinanceInput = New System.Windows.Forms.TextBox()
        Me.MediaVideoLabel = New System.Windows.Forms.Label()
        Me.FinanceLabel = New System.Windows.Forms.Label()
        Me.HealthFitnessInput = New System.Windows.Forms.TextBox()
        Me.LifestyleInput = New System.Windows.Forms.TextBox()
        Me.ComicsInput = New System.Windows.Forms.TextBox()
        Me.HealthFitnessLabel = New System.Windows.Forms.Label()
        Me.EducationInput = New System.Windows.Forms.TextBox()
        Me.LiveWallpaperInput = New System.Windows.Forms.TextBox()
        Me.ComicsLabel = New System.Windows.Forms.Label()
        Me.EntertainmentInput = New System.Windows.Forms.TextBox()
        Me.LifestyleLabel = New System.Windows.Forms.Label()
        Me.BooksReferenceInput = New System.Windows.Forms.TextBox()
        Me.EducationLabel = New System.Windows.Forms.Label()
        Me.LiveWallpaperLabel = New System.Windows.Forms.Label()
        Me.BusinessInput = New System.Windows.Forms.TextBox()
        Me.EntertainmentLabel = New System.Windows.Forms.Label()
        Me.LibrariesDemoInput = New System.Windows.Forms.TextBox()
        Me.BooksReferenceLabel = New System.Windows.Forms.Label()
        Me.CommunicationInput = New System.Windows.Forms.TextBox()
        Me.LibrariesDemoLabel = New System.Windows.Forms.Label()
        Me.BusinessLabel = New System.Windows.Forms.Label()
        Me.CommunicationLabel = New System.Windows.Forms.Label()
        Me.ApplicationsInput = New System.Windows.Forms.TextBox()
        Me.ApplicationsLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'AppSubCheck
        '
        Me.AppSubCheck.AutoSize = True
        Me.AppSubCheck.Location = New System.Drawing.Point(346, 174)
        Me.AppSubCheck.Name = "AppSubCheck"
        Me.AppSubCheck.Size = New System.Drawing.Size(89, 17)
        Me.AppSubCheck.TabIndex = 130
        Me.AppSubCheck.Text = "Sub category"
        Me.AppSubCheck.UseVisualStyleBackColor = True
        '
        'AppMainCheck
        '
        Me.AppMainCheck.AutoSize = True
        Me.AppMainCheck.Location = New System.Drawing.Point(234, 174)
        Me.AppMainCheck.Name = "AppMainCheck"
        Me.AppMainCheck.Size = New System.Drawing.Size(93, 17)
        Me.AppMainCheck.TabIndex = 129
        Me.AppMainCheck.Text = "Main category"
        Me.AppMainCheck.UseVisualStyleBackColor = True
        '
        'GameSubCheck
        '
        Me.GameSubCheck.AutoSize = True
        Me.GameSubCheck.Location = New System.Drawing.Point(346, 15)
        Me.GameSubCheck.Name = "GameSubCheck"
        Me.GameSubCheck.Size = New System.Drawing.Size(89, 17)
        Me.GameSubCheck.TabIndex = 128
        Me.GameSubCheck.Text = "Sub category"
        Me.GameSubCheck.UseVisualStyleBackColor = True
        '
        'GameMainCheck
        '
        Me.GameMainCheck.AutoSize = True
        Me.GameMainCheck.Location = New System.Drawing.Point(234, 15)
        Me.GameMainCheck.Name = "GameMainCheck"
        Me.GameMainCheck.Size = New System.Drawing.Size(93, 17)
        Me.GameMainCheck.TabIndex = 127
        Me.GameMainCheck.Text = "Main category"
        Me.GameMainCheck.UseVisualStyleBackColor = True
        '
        'WidgetsSecondaryInput
        '
        Me.WidgetsSecondaryInput.Location = New System.Drawing.Point(336, 125)
        Me.WidgetsSecondaryInput.Name = "T8"
        Me.WidgetsSecondaryInput.Size = New System.Drawing.Size(99, 20)
        Me.WidgetsSecondaryInput.TabIndex = 78
        '
        'WidgetsSecondaryLabel
        '
        Me.WidgetsSecondaryLabel.Location = New System.Drawing.Point(231, 125)
        Me.WidgetsSecondaryLabel.Name = "L8"
        Me.WidgetsSecondaryLabel.Size = New System.Drawing.Size(99, 16)
        Me.WidgetsSecondaryLabel.TabIndex = 125
        Me.WidgetsSecondaryLabel.Text = "Widgets"
        Me.WidgetsSecondaryLabel.UseMnemonic = False
        '
        'RacingInput
        '
        Me.RacingInput.Location = New System.Drawing.Point(336, 71)
        Me.RacingInput.Name = "T6"
        Me.RacingInput.Size = New System.Drawing.Size(99, 20)
        Me.RacingInput.TabIndex = 75
        '
        'SportsGamesInput
        '
        Me.SportsGamesInput.Location = New System.Drawing.Point(336, 99)
        Me.SportsGamesInput.Name = "T7"
        Me.SportsGamesInput.Size = New System.Drawing.Size(99, 20)
        Me.SportsGamesInput.TabIndex = 77
        '
        'RacingLabel
        '
        Me.RacingLabel.Location = New System.Drawing.Point(231, 71)
        Me.RacingLabel.Name = "L6"
        Me.RacingLabel.Size = New System.Drawing.Size(99, 16)
        Me.RacingLabel.TabIndex = 124
        Me.RacingLabel.Text = "Racing"
        Me.RacingLabel.UseMnemonic = False
        '
        'SportsGamesLabel
        '
        Me.SportsGamesLabel.Location = New System.Drawing.Point(231, 99)
        Me.SportsGamesLabel.Name = "L7"
        Me.SportsGamesLabel.Size = New System.Drawing.Size(99, 16)
        Me.SportsGamesLabel.TabIndex = 123
        Me.SportsGamesLabel.Text = "Sports Games"
        Me.SportsGamesLabel.UseMnemonic = False
        '
        'LiveWallpaperSecondaryInput
        '
        Me.LiveWallpaperSecondaryInput.Location = New System.Drawing.Point(336, 45)
        Me.LiveWallpaperSecondaryInput.Name = "T5"
        Me.LiveWallpaperSecondaryInput.Size = New System.Drawing.Size(99, 20)
        Me.LiveWallpaperSecondaryInput.TabIndex = 69
        '
        'LiveWallpaperSecondaryLabel
        '
        Me.LiveWallpaperSecondaryLabel.Location = New System.Drawing.Point(231, 45)
        Me.LiveWallpaperSecondaryLabel.Name = "L5"
        Me.LiveWallpaperSecondaryLabel.Size = New System.Drawing.Size(99, 16)
        Me.LiveWallpaperSecondaryLabel.TabIndex = 126
        Me.LiveWallpaperSecondaryLabel.Text = "Live Wallpaper"
        Me.LiveWallpaperSecondaryLabel.UseMnemonic = False
        '
        'CardsCasinoInput
        '
        Me.CardsCasinoInput.Location = New System.Drawing.Point(119, 97)
        Me.CardsCasinoInput.Name = "T3"
        Me.CardsCasinoInput.Size = New System.Drawing.Size(99, 20)
        Me.CardsCasinoInput.TabIndex = 58
        '
        'CardsCasinoLabel
        '
        Me.CardsCasinoLabel.Location = New System.Drawing.Point(14, 97)
        Me.CardsCasinoLabel.Name = "L3"
        Me.CardsCasinoLabel.Size = New System.Drawing.Size(99, 16)
        Me.CardsCasinoLabel.TabIndex = 122
        Me.CardsCasinoLabel.Text = "Cards & Casino"
        Me.CardsCasinoLabel.UseMnemonic = False
        '
        'ArcadeActionInput
        '
        Me.ArcadeActionInput.Location = New System.Drawing.Point(119, 43)
        Me.ArcadeActionInput.Name = "T1"
        Me.ArcadeActionInput.Size = New System.Drawing.Size(99, 20)
        Me.ArcadeActionInput.TabIndex = 56
        '
        'BrainPuzzleInput
        '
        Me.BrainPuzzleInput.Location = New System.Drawing.Point(119, 71)
        Me.BrainPuzzleInput.Name = "T2"
        Me.BrainPuzzleInput.Size = New System.Drawing.Size(99, 20)
        Me.BrainPuzzleInput.TabIndex = 57
        '
        'ArcadeActionLabel
        '
        Me.ArcadeActionLabel.Location = New System.Drawing.Point(14, 43)
        Me.ArcadeActionLabel.Name = "L1"
        Me.ArcadeActionLabel.Size = New System.Drawing.Size(99, 16)
        Me.ArcadeActionLabel.TabIndex = 121
        Me.ArcadeActionLabel.Text = "Arcade & Action"
        Me.ArcadeActionLabel.UseMnemonic = False
        '
        'CasualInput
        '
        Me.CasualInput.Location = New System.Drawing.Point(119, 124)
        Me.CasualInput.Name = "T4"
        Me.CasualInput.Size = New System.Drawing.Size(99, 20)
        Me.CasualInput.TabIndex = 59
        '
        'BrainPuzzleLabel
        '
        Me.BrainPuzzleLabel.Location = New System.Drawing.Point(14, 71)
        Me.BrainPuzzleLabel.Name = "L2"
        Me.BrainPuzzleLabel.Size = New System.Drawing.Size(99, 16)
        Me.BrainPuzzleLabel.TabIndex = 119
        Me.BrainPuzzleLabel.Text = "Brain & Puzzle"
        Me.BrainPuzzleLabel.UseMnemonic = False
        '
        'CasualLabel
        '
        Me.CasualLabel.Location = New System.Drawing.Point(14, 124)
        Me.CasualLabel.Name = "L4"
        Me.CasualLabel.Size = New System.Drawing.Size(99, 16)
        Me.CasualLabel.TabIndex = 118
        Me.CasualLabel.Text = "Casual"
        Me.CasualLabel.UseMnemonic = False
        '
        'GamesInput
        '
        Me.GamesInput.Location = New System.Drawing.Point(119, 16)
        Me.GamesInput.Name = "T0"
        Me.GamesInput.Size = New System.Drawing.Size(99, 20)
        Me.GamesInput.TabIndex = 55
        '
        'GamesLabel
        '
        Me.GamesLabel.Location = New System.Drawing.Point(14, 16)
        Me.GamesLabel.Name = "L0"
        Me.GamesLabel.Size = New System.Drawing.Size(99, 16)
        Me.GamesLabel.TabIndex = 116
        Me.GamesLabel.Text = "Games"
        Me.GamesLabel.UseMnemonic = False
        '
        'WidgetsFinalInput
        '
        Me.WidgetsFinalInput.Location = New System.Drawing.Point(338, 523)
        Me.WidgetsFinalInput.Name = "T35"
        Me.WidgetsFinalInput.Size = New System.Drawing.Size(99, 20)
        Me.WidgetsFinalInput.TabIndex = 120
        '
        'SportsInput
        '
        Me.SportsInput.Location = New System.Drawing.Point(338, 389)
        Me.SportsInput.Name = "T30"
        Me.SportsInput.Size = New System.Drawing.Size(99, 20)
        Me.SportsInput.TabIndex = 112
        '
        'WidgetsFinalLabel
        '
        Me.WidgetsFinalLabel.Location = New System.Drawing.Point(233, 523)
        Me.WidgetsFinalLabel.Name = "L35"
        Me.WidgetsFinalLabel.Size = New System.Drawing.Size(99, 16)
        Me.WidgetsFinalLabel.TabIndex = 101
        Me.WidgetsFinalLabel.Text = "Widgets"
        Me.WidgetsFinalLabel.UseMnemonic = False
        '
        'SportsLabel
        '
        Me.SportsLabel.Location = New System.Drawing.Point(233, 389)
        Me.SportsLabel.Name = "L30"
        Me.SportsLabel.Size = New System.Drawing.Size(99, 16)
        Me.SportsLabel.TabIndex = 99
        Me.SportsLabel.Text = "Sports"
        Me.SportsLabel.UseMnemonic = False
        '
        'ToolsInput
        '
        Me.ToolsInput.Location = New System.Drawing.Point(338, 415)
        Me.ToolsInput.Name = "T31"
        Me.ToolsInput.Size = New System.Drawing.Size(99, 20)
        Me.ToolsInput.TabIndex = 113
        '
        'TravelLocalInput
        '
        Me.TravelLocalInput.Location = New System.Drawing.Point(338, 468)
        Me.TravelLocalInput.Name = "T33"
        Me.TravelLocalInput.Size = New System.Drawing.Size(99, 20)
        Me.TravelLocalInput.TabIndex = 115
        '
        'PhotographyInput
        '
        Me.PhotographyInput.Location = New System.Drawing.Point(338, 282)
        Me.PhotographyInput.Name = "T26"
        Me.PhotographyInput.Size = New System.Drawing.Size(99, 20)
        Me.PhotographyInput.TabIndex = 108
        '
        'ToolsLabel
        '
        Me.ToolsLabel.Location = New System.Drawing.Point(233, 415)
        Me.ToolsLabel.Name = "L31"
        Me.ToolsLabel.Size = New System.Drawing.Size(99, 16)
        Me.ToolsLabel.TabIndex = 97
        Me.ToolsLabel.Text = "Tools"
        Me.ToolsLabel.UseMnemonic = False
        '
        'ShoppingInput
        '
        Me.ShoppingInput.Location = New System.Drawing.Point(338, 335)
        Me.ShoppingInput.Name = "T28"
        Me.ShoppingInput.Size = New System.Drawing.Size(99, 20)
        Me.ShoppingInput.TabIndex = 110
        '
        'WeatherInput
        '
        Me.WeatherInput.Location = New System.Drawing.Point(338, 495)
        Me.WeatherInput.Name = "T34"
        Me.WeatherInput.Size = New System.Drawing.Size(99, 20)
        Me.WeatherInput.TabIndex = 117
        '
        'PhotographyLabel
        '
        Me.PhotographyLabel.Location = New System.Drawing.Point(233, 282)
        Me.PhotographyLabel.Name = "L26"
        Me.PhotographyLabel.Size = New System.Drawing.Size(99, 16)
        Me.PhotographyLabel.TabIndex = 92
        Me.PhotographyLabel.Text = "Photography"
        Me.PhotographyLabel.UseMnemonic = False
        '
        'SocialInput
        '
        Me.SocialInput.Location = New System.Drawing.Point(338, 363)
        Me.SocialInput.Name = "T29"
        Me.SocialInput.Size = New System.Drawing.Size(99, 20)
        Me.SocialInput.TabIndex = 111
        '
        'TravelLocalLabel
        '
        Me.TravelLocalLabel.Location = New System.Drawing.Point(233, 468)
        Me.TravelLocalLabel.Name = "L33"
        Me.TravelLocalLabel.Size = New System.Drawing.Size(99, 16)
        Me.TravelLocalLabel.TabIndex = 76
        Me.TravelLocalLabel.Text = "Travel & Local"
        Me.TravelLocalLabel.UseMnemonic = False
        '
        'NewsMagazinesInput
        '
        Me.NewsMagazinesInput.Location = New System.Drawing.Point(338, 228)
        Me.NewsMagazinesInput.Name = "T24"
        Me.NewsMagazinesInput.Size = New System.Drawing.Size(99, 20)
        Me.NewsMagazinesInput.TabIndex = 106
        '
        'ShoppingLabel
        '
        Me.ShoppingLabel.Location = New System.Drawing.Point(233, 335)
        Me.ShoppingLabel.Name = "L28"
        Me.ShoppingLabel.Size = New System.Drawing.Size(99, 16)
        Me.ShoppingLabel.TabIndex = 90
        Me.ShoppingLabel.Text = "Shopping"
        Me.ShoppingLabel.UseMnemonic = False
        '
        'WeatherLabel
        '
        Me.WeatherLabel.Location = New System.Drawing.Point(233, 497)
        Me.WeatherLabel.Name = "L34"
        Me.WeatherLabel.Size = New System.Drawing.Size(99, 16)
        Me.WeatherLabel.TabIndex = 89
        Me.WeatherLabel.Text = "Weather"
        Me.WeatherLabel.UseMnemonic = False
        '
        'PersonalizationInput
        '
        Me.PersonalizationInput.Location = New System.Drawing.Point(338, 256)
        Me.PersonalizationInput.Name = "T25"
        Me.PersonalizationInput.Size = New System.Drawing.Size(99, 20)
        Me.PersonalizationInput.TabIndex = 107
        '
        'SocialLabel
        '
        Me.SocialLabel.Location = New System.Drawing.Point(233, 363)
        Me.SocialLabel.Name = "L29"
        Me.SocialLabel.Size = New System.Drawing.Size(99, 16)
        Me.SocialLabel.TabIndex = 86
        Me.SocialLabel.Text = "Social"
        Me.SocialLabel.UseMnemonic = False
        '
        'TransportationInput
        '
        Me.TransportationInput.Location = New System.Drawing.Point(338, 442)
        Me.TransportationInput.Name = "T32"
        Me.TransportationInput.Size = New System.Drawing.Size(99, 20)
        Me.TransportationInput.TabIndex = 114
        '
        'NewsMagazinesLabel
        '
        Me.NewsMagazinesLabel.Location = New System.Drawing.Point(233, 228)
        Me.NewsMagazinesLabel.Name = "L24"
        Me.NewsMagazinesLabel.Size = New System.Drawing.Size(99, 16)
        Me.NewsMagazinesLabel.TabIndex = 85
        Me.NewsMagazinesLabel.Text = "News & Magazines"
        Me.NewsMagazinesLabel.UseMnemonic = False
        '
        'ProductivityInput
        '
        Me.ProductivityInput.Location = New System.Drawing.Point(338, 309)
        Me.ProductivityInput.Name = "T27"
        Me.ProductivityInput.Size = New System.Drawing.Size(99, 20)
        Me.ProductivityInput.TabIndex = 109
        '
        'TransportationLabel
        '
        Me.TransportationLabel.Location = New System.Drawing.Point(233, 442)
        Me.TransportationLabel.Name = "L32"
        Me.TransportationLabel.Size = New System.Drawing.Size(99, 16)
        Me.TransportationLabel.TabIndex = 83
        Me.TransportationLabel.Text = "Transportation"
        Me.TransportationLabel.UseMnemonic = False
        '
        'PersonalizationLabel
        '
        Me.PersonalizationLabel.Location = New System.Drawing.Point(233, 256)
        Me.PersonalizationLabel.Name = "L25"
        Me.PersonalizationLabel.Size = New System.Drawing.Size(99, 16)
        Me.PersonalizationLabel.TabIndex = 81
        Me.PersonalizationLabel.Text = "Personalization"
        Me.PersonalizationLabel.UseMnemonic = False
        '
        'ProductivityLabel
        '
        Me.ProductivityLabel.Location = New System.Drawing.Point(233, 309)
        Me.ProductivityLabel.Name = "L27"
        Me.ProductivityLabel.Size = New System.Drawing.Size(99, 16)
        Me.ProductivityLabel.TabIndex = 79
        Me.ProductivityLabel.Text = "Productivity"
        Me.ProductivityLabel.UseMnemonic = False
        '
        'MusicAudioInput
        '
        Me.MusicAudioInput.Location = New System.Drawing.Point(338, 202)
        Me.MusicAudioInput.Name = "T23"
        Me.MusicAudioInput.Size = New System.Drawing.Size(99, 20)
        Me.MusicAudioInput.TabIndex = 105
        '
        'MedicalInput
        '
        Me.MedicalInput.Location = New System.Drawing.Point(121, 523)
        Me.MedicalInput.Name = "T22"
        Me.MedicalInput.Size = New System.Drawing.Size(99, 20)
        Me.MedicalInput.TabIndex = 104
        '
        'MusicAudioLabel
        '
        Me.MusicAudioLabel.Location = New System.Drawing.Point(233, 202)
        Me.MusicAudioLabel.Name = "L23"
        Me.MusicAudioLabel.Size = New System.Drawing.Size(99, 16)
        Me.MusicAudioLabel.TabIndex = 94
        Me.MusicAudioLabel.Text = "Music & Audio"
        Me.MusicAudioLabel.UseMnemonic = False
        '
        'MediaVideoInput
        '
        Me.MediaVideoInput.Location = New System.Drawing.Point(121, 495)
        Me.MediaVideoInput.Name = "T21"
        Me.MediaVideoInput.Size = New System.Drawing.Size(99, 20)
        Me.MediaVideoInput.TabIndex = 103
        '
        'MedicalLabel
        '
        Me.MedicalLabel.Location = New System.Drawing.Point(16, 523)
        Me.MedicalLabel.Name = "L22"
        Me.MedicalLabel.Size = New System.Drawing.Size(99, 16)
        Me.MedicalLabel.TabIndex = 61
        Me.MedicalLabel.Text = "Medical"
        Me.MedicalLabel.UseMnemonic = False
        '
        'FinanceInput
        '
        Me.FinanceInput.Location = New System.Drawing.Point(121, 361)
        Me.FinanceInput.Name = "T16"
        Me.FinanceInput.Size = New System.Drawing.Size(99, 20)
        Me.FinanceInput.TabIndex = 95
        '
        'MediaVideoLabel
        '
        Me.MediaVideoLabel.Location = New System.Drawing.Point(16, 495)
        Me.MediaVideoLabel.Name = "L21"
        Me.MediaVideoLabel.Size = New System.Drawing.Size(99, 16)
        Me.MediaVideoLabel.TabIndex = 62
        Me.MediaVideoLabel.Text = "Media & Video"
        Me.MediaVideoLabel.UseMnemonic = False
        '
        'FinanceLabel
        '
        Me.FinanceLabel.Location = New System.Drawing.Point(16, 361)
        Me.FinanceLabel.Name = "L16"
        Me.FinanceLabel.Size = New System.Drawing.Size(99, 16)
        Me.FinanceLabel.TabIndex = 63
        Me.FinanceLabel.Text = "Finance"
        Me.FinanceLabel.UseMnemonic = False
        '
        'HealthFitnessInput
        '
        Me.HealthFitnessInput.Location = New System.Drawing.Point(121, 387)
        Me.HealthFitnessInput.Name = "T17"
        Me.HealthFitnessInput.Size = New System.Drawing.Size(99, 20)
        Me.HealthFitnessInput.TabIndex = 96
        '
        'LifestyleInput
        '
        Me.LifestyleInput.Location = New System.Drawing.Point(121, 440)
        Me.LifestyleInput.Name = "T19"
        Me.LifestyleInput.Size = New System.Drawing.Size(99, 20)
        Me.LifestyleInput.TabIndex = 100
        '
        'ComicsInput
        '
        Me.ComicsInput.Location = New System.Drawing.Point(121, 254)
        Me.ComicsInput.Name = "T12"
        Me.ComicsInput.Size = New System.Drawing.Size(99, 20)
        Me.ComicsInput.TabIndex = 87
        '
        'HealthFitnessLabel
        '
        Me.HealthFitnessLabel.Location = New System.Drawing.Point(16, 387)
        Me.HealthFitnessLabel.Name = "L17"
        Me.HealthFitnessLabel.Size = New System.Drawing.Size(99, 16)
        Me.HealthFitnessLabel.TabIndex = 64
        Me.HealthFitnessLabel.Text = "Health & Fitness"
        Me.HealthFitnessLabel.UseMnemonic = False
        '
        'EducationInput
        '
        Me.EducationInput.Location = New System.Drawing.Point(121, 307)
        Me.EducationInput.Name = "T14"
        Me.EducationInput.Size = New System.Drawing.Size(99, 20)
        Me.EducationInput.TabIndex = 91
        '
        'LiveWallpaperInput
        '
        Me.LiveWallpaperInput.Location = New System.Drawing.Point(121, 469)
        Me.LiveWallpaperInput.Name = "T20"
        Me.LiveWallpaperInput.Size = New System.Drawing.Size(99, 20)
        Me.LiveWallpaperInput.TabIndex = 102
        '
        'ComicsLabel
        '
        Me.ComicsLabel.Location = New System.Drawing.Point(16, 254)
        Me.ComicsLabel.Name = "L12"
        Me.ComicsLabel.Size = New System.Drawing.Size(99, 16)
        Me.ComicsLabel.TabIndex = 65
        Me.ComicsLabel.Text = "Comics"
        Me.ComicsLabel.UseMnemonic = False
        '
        'EntertainmentInput
        '
        Me.EntertainmentInput.Location = New System.Drawing.Point(121, 335)
        Me.EntertainmentInput.Name = "T15"
        Me.EntertainmentInput.Size = New System.Drawing.Size(99, 20)
        Me.EntertainmentInput.TabIndex = 93
        '
        'LifestyleLabel
        '
        Me.LifestyleLabel.Location = New System.Drawing.Point(16, 440)
        Me.LifestyleLabel.Name = "L19"
        Me.LifestyleLabel.Size = New System.Drawing.Size(99, 16)
        Me.LifestyleLabel.TabIndex = 66
        Me.LifestyleLabel.Text = "Lifestyle"
        Me.LifestyleLabel.UseMnemonic = False
        '
        'BooksReferenceInput
        '
        Me.BooksReferenceInput.Location = New System.Drawing.Point(121, 200)
        Me.BooksReferenceInput.Name = "T10"
        Me.BooksReferenceInput.Size = New System.Drawing.Size(99, 20)
        Me.BooksReferenceInput.TabIndex = 82
        '
        'EducationLabel
        '
        Me.EducationLabel.Location = New System.Drawing.Point(16, 307)
        Me.EducationLabel.Name = "L14"
        Me.EducationLabel.Size = New System.Drawing.Size(99, 16)
        Me.EducationLabel.TabIndex = 68
        Me.EducationLabel.Text = "Education"
        Me.EducationLabel.UseMnemonic = False
        '
        'LiveWallpaperLabel
        '
        Me.LiveWallpaperLabel.Location = New System.Drawing.Point(16, 469)
        Me.LiveWallpaperLabel.Name = "L20"
        Me.LiveWallpaperLabel.Size = New System.Drawing.Size(99, 16)
        Me.LiveWallpaperLabel.TabIndex = 67
        Me.LiveWallpaperLabel.Text = "Live Wallpaper"
        Me.LiveWallpaperLabel.UseMnemonic = False
        '
        'BusinessInput
        '
        Me.BusinessInput.Location = New System.Drawing.Point(121, 228)
        Me.BusinessInput.Name = "T11"
        Me.BusinessInput.Size = New System.Drawing.Size(99, 20)
        Me.BusinessInput.TabIndex = 84
        '
        'EntertainmentLabel
        '
        Me.EntertainmentLabel.Location = New System.Drawing.Point(16, 335)
        Me.EntertainmentLabel.Name = "L15"
        Me.EntertainmentLabel.Size = New System.Drawing.Size(99, 16)
        Me.EntertainmentLabel.TabIndex = 70
        Me.EntertainmentLabel.Text = "Entertainment"
        Me.EntertainmentLabel.UseMnemonic = False
        '
        'LibrariesDemoInput
        '
        Me.LibrariesDemoInput.Location = New System.Drawing.Point(121, 414)
        Me.LibrariesDemoInput.Name = "T18"
        Me.LibrariesDemoInput.Size = New System.Drawing.Size(99, 20)
        Me.LibrariesDemoInput.TabIndex = 98
        '
        'BooksReferenceLabel
        '
        Me.BooksReferenceLabel.Location = New System.Drawing.Point(16, 200)
        Me.BooksReferenceLabel.Name = "L10"
        Me.BooksReferenceLabel.Size = New System.Drawing.Size(99, 16)
        Me.BooksReferenceLabel.TabIndex = 72
        Me.BooksReferenceLabel.Text = "Books & Reference"
        Me.BooksReferenceLabel.UseMnemonic = False
        '
        'CommunicationInput
        '
        Me.CommunicationInput.Location = New System.Drawing.Point(121, 281)
        Me.CommunicationInput.Name = "T13"
        Me.CommunicationInput.Size = New System.Drawing.Size(99, 20)
        Me.CommunicationInput.TabIndex = 88
        '
        'LibrariesDemoLabel
        '
        Me.LibrariesDemoLabel.Location = New System.Drawing.Point(16, 414)
        Me.LibrariesDemoLabel.Name = "L18"
        Me.LibrariesDemoLabel.Size = New System.Drawing.Size(99, 16)
        Me.LibrariesDemoLabel.TabIndex = 74
        Me.LibrariesDemoLabel.Text = "Libraries & Demo"
        Me.LibrariesDemoLabel.UseMnemonic = False
        '
        'BusinessLabel
        '
        Me.BusinessLabel.Location = New System.Drawing.Point(16, 228)
        Me.BusinessLabel.Name = "L11"
        Me.BusinessLabel.Size = New System.Drawing.Size(99, 16)
        Me.BusinessLabel.TabIndex = 73
        Me.BusinessLabel.Text = "Business"
        Me.BusinessLabel.UseMnemonic = False
        '
        'CommunicationLabel
        '
        Me.CommunicationLabel.Location = New System.Drawing.Point(16, 281)
        Me.CommunicationLabel.Name = "L13"
        Me.CommunicationLabel.Size = New System.Drawing.Size(99, 16)
        Me.CommunicationLabel.TabIndex = 71
        Me.CommunicationLabel.Text = "Communication"
        Me.CommunicationLabel.UseMnemonic = False
        '
        'ApplicationsInput
        '
        Me.ApplicationsInput.Location = New System.Drawing.Point(121, 172)
        Me.ApplicationsInput.Name = "T9"
        Me.ApplicationsInput.Size = New System.Drawing.Size(99, 20)
        Me.ApplicationsInput.TabIndex = 80
        '
        'ApplicationsLabel
        '
        Me.ApplicationsLabel.Location = New System.Drawing.Point(16, 172)
        Me.ApplicationsLabel.Name = "L9"
        Me.ApplicationsLabel.Size = New System.Drawing.Size(99, 16)
        Me.ApplicationsLabel.TabIndex = 60
        Me.ApplicationsLabel.Text = "Applications"
        Me.ApplicationsLabel.UseMnemonic = False
        '
        'CategoriesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(451, 558)
        Me.Controls.Add(Me.AppSubCheck)
        Me.Controls.Add(Me.AppMainCheck)
        Me.Controls.Add(Me.GameSubCheck)
        Me.Controls.Add(Me.GameMainCheck)
        Me.Controls.Add(Me.WidgetsSecondaryInput)
        Me.Controls.Add(Me.WidgetsSecondaryLabel)
        Me.Controls.Add(Me.RacingInput)
        Me.Controls.Add(Me.SportsGamesInput)
        Me.Controls.Add(Me.RacingLabel)
        Me.Controls.Add(Me.SportsGamesLabel)
        Me.Controls.Add(Me.LiveWallpaperSecondaryInput)
        Me.Controls.Add(Me.LiveWallpaperSecondaryLabel)
        Me.Controls.Add(Me.CardsCasinoInput)
        Me.Controls.Add(Me.CardsCasinoLabel)
        Me.Controls.Add(Me.ArcadeActionInput)
        Me.Controls.Add(Me.BrainPuzzleInput)
        Me.Controls.Add(Me.ArcadeActionLabel)
        Me.Controls.Add(Me.CasualInput)
        Me.Controls.Add(Me.BrainPuzzleLabel)
        Me.Controls.Add(Me.CasualLabel)
        Me.Controls.Add(Me.GamesInput)
        Me.Controls.Add(Me.GamesLabel)
        Me.Controls.Add(Me.WidgetsFinalInput)
        Me.Controls.Add(Me.SportsInput)
        Me.Controls.Add(Me.WidgetsFinalLabel)
        Me.Controls.Add(Me.SportsLabel)
        Me.Controls.Add(Me.ToolsInput)
        Me.Controls.Add(Me.TravelLocalInput)
        Me.Controls.Add(Me.PhotographyInput)
        Me.Controls.Add(Me.ToolsLabel)
        Me.Controls.Add(Me.ShoppingInput)
        Me.Controls.Add(Me.WeatherInput)
        Me.Controls.Add(Me.PhotographyLabel)
        Me.Controls.Add(Me.SocialInput)
        Me.Controls.Add(Me.TravelLocalLabel)
        Me.Controls.Add(Me.NewsMagazinesInput)
        Me.Controls.Add(Me.ShoppingLabel)
        Me.Controls.Add(Me.WeatherLabel)
        Me.Controls.Add(Me.PersonalizationInput)
        Me.Controls.Add(Me.SocialLabel)
        Me.Controls.Add(Me.TransportationInput)
        Me.Controls.Add(Me.NewsMagazinesLabel)
        Me.Controls.Add(Me.ProductivityInput)
        Me.Controls.Add(Me.TransportationLabel)
        Me.Controls.Add(Me.PersonalizationLabel)
        Me.Controls.Add(Me.ProductivityLabel)
        Me.Controls.Add(Me.MusicAudioInput)
        Me.Controls.Add(Me.MedicalInput)
        Me.Controls.Add(Me.MusicAudioLabel)
        Me.Controls.Add(Me.MediaVideoInput)
        Me.Controls.Add(Me.MedicalLabel)
        Me.Controls.Add(Me.FinanceInput)
        Me.Controls.Add(Me.MediaVideoLabel)
        Me.Controls.Add(Me.FinanceLabel)
        Me.Controls.Add(Me.HealthFitnessInput)
        Me.Controls.Add(Me.LifestyleInput)
        Me.Controls.Add(Me.ComicsInput)
        Me.Controls.Add(Me.HealthFitnessLabel)
        Me.Controls.Add(Me.EducationInput)
        Me.Controls.Add(Me.LiveWallpaperInput)
        Me.Controls.Add(Me.ComicsLabel)
        Me.Controls.Add(Me.EntertainmentInput)
        Me.Controls.Add(Me.LifestyleLabel)
        Me.Controls.Add(Me.BooksReferenceInput)
        Me.Controls.Add(Me.EducationLabel)
        Me.Controls.Add(Me.LiveWallpaperLabel)
        Me.Controls.Add(Me.BusinessInput)
        Me.Controls.Add(Me.EntertainmentLabel)
        Me.Controls.Add(Me.LibrariesDemoInput)
        Me.Controls.Add(Me.BooksReferenceLabel)
        Me.Controls.Add(Me.CommunicationInput)
        Me.Controls.Add(Me.LibrariesDemoLabel)
        Me.Controls.Add(Me.BusinessLabel)
        Me.Controls.Add(Me.CommunicationLabel)
        Me.Controls.Add(Me.ApplicationsInput)
        Me.Controls.Add(Me.ApplicationsLabel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "CategoriesForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Categories"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AppSubCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AppMainCheck As System.Windows.Forms.CheckBox
    Friend WithEvents GameSubCheck As System.Windows.Forms.CheckBox
    Friend WithEvents GameMainCheck As System.Windows.Forms.CheckBox
    Friend WithEvents WidgetsSecondaryInput As System.Windows.Forms.TextBox
    Friend WithEvents WidgetsSecondaryLabel As System.Windows.Forms.Label
    Friend WithEvents RacingInput As System.Windows.Forms.TextBox
    Friend WithEvents SportsGamesInput As System.Windows.Forms.TextBox
    Friend WithEvents RacingLabel As System.Windows.Forms.Label
    Friend WithEvents SportsGamesLabel As System.Windows.Forms.Label
    Friend WithEvents LiveWallpaperSecondaryInput As System.Windows.Forms.TextBox
    Friend WithEvents LiveWallpaperSecondaryLabel As System.Windows.Forms.Label
    Friend WithEvents CardsCasinoInput As System.Windows.Forms.TextBox
    Friend WithEvents CardsCasinoLabel As System.Windows.Forms.Label
    Friend WithEvents ArcadeActionInput As System.Windows.Forms.TextBox
    Friend WithEvents BrainPuzzleInput As System.Windows.Forms.TextBox
    Friend WithEvents ArcadeActionLabel As System.Windows.Forms.Label
    Friend WithEvents CasualInput As System.Windows.Forms.TextBox
    Friend WithEvents BrainPuzzleLabel As System.Windows.Forms.Label
    Friend WithEvents CasualLabel As System.Windows.Forms.Label
    Friend WithEvents GamesInput As System.Windows.Forms.TextBox
    Friend WithEvents GamesLabel As System.Windows.Forms.Label
    Friend WithEvents WidgetsFinalInput As System.Windows.Forms.TextBox
    Friend WithEvents SportsInput As System.Windows.Forms.TextBox
    Friend WithEvents WidgetsFinalLabel As System.Windows.Forms.Label
    Friend WithEvents SportsLabel As System.Windows.Forms.Label
    Friend WithEvents ToolsInput As System.Windows.Forms.TextBox
    Friend WithEvents TravelLocalInput As System.Windows.Forms.TextBox
    Friend WithEvents PhotographyInput As System.Windows.Forms.TextBox
    Friend WithEvents ToolsLabel As System.Windows.Forms.Label
    Friend WithEvents ShoppingInput As System.Windows.Forms.TextBox
    Friend WithEvents WeatherInput As System.Windows.Forms.TextBox
    Friend WithEvents PhotographyLabel As System.Windows.Forms.Label
    Friend WithEvents SocialInput As System.Windows.Forms.TextBox
    Friend WithEvents TravelLocalLabel As System.Windows.Forms.Label
    Friend WithEvents NewsMagazinesInput As System.Windows.Forms.TextBox
    Friend WithEvents ShoppingLabel As System.Windows.Forms.Label
    Friend WithEvents WeatherLabel As System.Windows.Forms.Label
    Friend WithEvents PersonalizationInput As System.Windows.Forms.TextBox
    Friend WithEvents SocialLabel As System.Windows.Forms.Label
    Friend WithEvents TransportationInput As System.Windows.Forms.TextBox
    Friend WithEvents NewsMagazinesLabel As System.Windows.Forms.Label
    Friend WithEvents ProductivityInput As System.Windows.Forms.TextBox
    Friend WithEvents TransportationLabel As System.Windows.Forms.Label
    Friend WithEvents PersonalizationLabel As System.Windows.Forms.Label
    Friend WithEvents ProductivityLabel As System.Windows.Forms.Label
    Friend WithEvents MusicAudioInput As System.Windows.Forms.TextBox
    Friend WithEvents MedicalInput As System.Windows.Forms.TextBox
    Friend WithEvents MusicAudioLabel As System.Windows.Forms.Label
    Friend WithEvents MediaVideoInput As System.Windows.Forms.TextBox
    Friend WithEvents MedicalLabel As System.Windows.Forms.Label
    Friend WithEvents FinanceInput As System.Windows.Forms.TextBox
    Friend WithEvents MediaVideoLabel As System.Windows.Forms.Label
    Friend WithEvents FinanceLabel As System.Windows.Forms.Label
    Friend WithEvents HealthFitnessInput As System.Windows.Forms.TextBox
    Friend WithEvents LifestyleInput As System.Windows.Forms.TextBox
    Friend WithEvents ComicsInput As System.Windows.Forms.TextBox
    Friend WithEvents HealthFitnessLabel As System.Windows.Forms.Label
    Friend WithEvents EducationInput As System.Windows.Forms.TextBox
    Friend WithEvents LiveWallpaperInput As System.Windows.Forms.TextBox
    Friend WithEvents ComicsLabel As System.Windows.Forms.Label
    Friend WithEvents EntertainmentInput As System.Windows.Forms.TextBox
    Friend WithEvents LifestyleLabel As System.Windows.Forms.Label
    Friend WithEvents BooksReferenceInput As System.Windows.Forms.TextBox
    Friend WithEvents EducationLabel As System.Windows.Forms.Label
    Friend WithEvents LiveWallpaperLabel As System.Windows.Forms.Label
    Friend WithEvents BusinessInput As System.Windows.Forms.TextBox
    Friend WithEvents EntertainmentLabel As System.Windows.Forms.Label
    Friend WithEvents LibrariesDemoInput As System.Windows.Forms.TextBox
    Friend WithEvents BooksReferenceLabel As System.Windows.Forms.Label
    Friend WithEvents CommunicationInput As System.Windows.Forms.TextBox
    Friend WithEvents LibrariesDemoLabel As System.Windows.Forms.Label
    Friend WithEvents BusinessLabel As System.Windows.Forms.Label
    Friend WithEvents CommunicationLabel As System.Windows.Forms.Label
    Friend WithEvents ApplicationsInput As System.Windows.Forms.TextBox
    Friend WithEvents ApplicationsLabel As System.Windows.Forms.Label
End Class
