Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.PicMainBoard = New System.Windows.Forms.PictureBox()
        Me.DefaultTheme = New System.Windows.Forms.ImageList(Me.components)
        Me.lstMove = New System.Windows.Forms.ListView()
        Me.White = New System.Windows.Forms.ColumnHeader()
        Me.Black = New System.Windows.Forms.ColumnHeader()
        Me.cntMnu_Main = New System.Windows.Forms.ContextMenu()
        Me.mnuFile = New System.Windows.Forms.MenuItem()
        Me.mnuFile_New = New System.Windows.Forms.MenuItem()
        Me.mnuFile_sep1 = New System.Windows.Forms.MenuItem()
        Me.mnuFile_Host = New System.Windows.Forms.MenuItem()
        Me.mnuFile_Join = New System.Windows.Forms.MenuItem()
        Me.mnuFile_sep2 = New System.Windows.Forms.MenuItem()
        Me.mnuFile_LANHost = New System.Windows.Forms.MenuItem()
        Me.mnuFile_LANJoin = New System.Windows.Forms.MenuItem()
        Me.mnuFile_sep3 = New System.Windows.Forms.MenuItem()
        Me.mnuFile_NetworkClose = New System.Windows.Forms.MenuItem()
        Me.mnuFile_CloseLANGame = New System.Windows.Forms.MenuItem()
        Me.mnuFile_CloseGame = New System.Windows.Forms.MenuItem()
        Me.mnuTools = New System.Windows.Forms.MenuItem()
        Me.mnuVisual = New System.Windows.Forms.MenuItem()
        Me.mnuvisual_opacity = New System.Windows.Forms.MenuItem()
        Me.mnuVisual_sep1 = New System.Windows.Forms.MenuItem()
        Me.mnuvisual_background = New System.Windows.Forms.MenuItem()
        Me.mnubackground_default = New System.Windows.Forms.MenuItem()
        Me.mnubackground_red = New System.Windows.Forms.MenuItem()
        Me.mnubackground_metal = New System.Windows.Forms.MenuItem()
        Me.mnubackground_pink = New System.Windows.Forms.MenuItem()
        Me.mnubackground_green = New System.Windows.Forms.MenuItem()
        Me.mnubackground_blue = New System.Windows.Forms.MenuItem()
        Me.mnubackground_rainbow = New System.Windows.Forms.MenuItem()
        Me.mnuChessBoard = New System.Windows.Forms.MenuItem()
        Me.mnuBoardDefault = New System.Windows.Forms.MenuItem()
        Me.mnuBoardRed = New System.Windows.Forms.MenuItem()
        Me.mnuBoardGreen = New System.Windows.Forms.MenuItem()
        Me.mnuBoardBlack = New System.Windows.Forms.MenuItem()
        Me.mnuGreenBrownie = New System.Windows.Forms.MenuItem()
        Me.mnuChessPiece = New System.Windows.Forms.MenuItem()
        Me.mnuPieceDefault = New System.Windows.Forms.MenuItem()
        Me.mnuPieceMaya = New System.Windows.Forms.MenuItem()
        Me.mnuPieceKingDom = New System.Windows.Forms.MenuItem()
        Me.mnuPieceDaldatec = New System.Windows.Forms.MenuItem()
        Me.mnuPieceLucena = New System.Windows.Forms.MenuItem()
        Me.mnuTheme = New System.Windows.Forms.MenuItem()
        Me.mnuThemeDefault = New System.Windows.Forms.MenuItem()
        Me.mnuThemeBlackWhite = New System.Windows.Forms.MenuItem()
        Me.mnuThemeDaldatec = New System.Windows.Forms.MenuItem()
        Me.mnuTools_sep1 = New System.Windows.Forms.MenuItem()
        Me.mnuOptions = New System.Windows.Forms.MenuItem()
        Me.mnuMain_sep1 = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.mnuAbout = New System.Windows.Forms.MenuItem()
        Me.mnuHelp_sep1 = New System.Windows.Forms.MenuItem()
        Me.mnuMirolia = New System.Windows.Forms.MenuItem()
        Me.picCutLog = New System.Windows.Forms.PictureBox()
        Me.MayaPiece = New System.Windows.Forms.ImageList(Me.components)
        Me.Daldatec = New System.Windows.Forms.ImageList(Me.components)
        Me.kingdom = New System.Windows.Forms.ImageList(Me.components)
        Me.Lucena = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.PicMainBoard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCutLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PicMainBoard
        '
        Me.PicMainBoard.Image = CType(resources.GetObject("PicMainBoard.Image"), System.Drawing.Image)
        Me.PicMainBoard.Location = New System.Drawing.Point(45, 45)
        Me.PicMainBoard.Name = "PicMainBoard"
        Me.PicMainBoard.Size = New System.Drawing.Size(384, 384)
        Me.PicMainBoard.TabIndex = 1
        Me.PicMainBoard.TabStop = False
        '
        'DefaultTheme
        '
        Me.DefaultTheme.ImageStream = CType(resources.GetObject("DefaultTheme.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.DefaultTheme.TransparentColor = System.Drawing.Color.Transparent
        Me.DefaultTheme.Images.SetKeyName(0, "")
        Me.DefaultTheme.Images.SetKeyName(1, "")
        Me.DefaultTheme.Images.SetKeyName(2, "")
        Me.DefaultTheme.Images.SetKeyName(3, "")
        Me.DefaultTheme.Images.SetKeyName(4, "")
        Me.DefaultTheme.Images.SetKeyName(5, "")
        Me.DefaultTheme.Images.SetKeyName(6, "")
        Me.DefaultTheme.Images.SetKeyName(7, "")
        Me.DefaultTheme.Images.SetKeyName(8, "")
        Me.DefaultTheme.Images.SetKeyName(9, "")
        Me.DefaultTheme.Images.SetKeyName(10, "")
        Me.DefaultTheme.Images.SetKeyName(11, "")
        Me.DefaultTheme.Images.SetKeyName(12, "")
        '
        'lstMove
        '
        Me.lstMove.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstMove.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.White, Me.Black})
        Me.lstMove.FullRowSelect = True
        Me.lstMove.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstMove.Location = New System.Drawing.Point(480, 280)
        Me.lstMove.MultiSelect = False
        Me.lstMove.Name = "lstMove"
        Me.lstMove.Size = New System.Drawing.Size(112, 144)
        Me.lstMove.TabIndex = 2
        Me.lstMove.UseCompatibleStateImageBehavior = False
        Me.lstMove.View = System.Windows.Forms.View.Details
        '
        'White
        '
        Me.White.Text = "White"
        Me.White.Width = 45
        '
        'Black
        '
        Me.Black.Text = "Black"
        Me.Black.Width = 47
        '
        'cntMnu_Main
        '
        Me.cntMnu_Main.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuTools, Me.mnuMain_sep1, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile_New, Me.mnuFile_sep1, Me.mnuFile_Host, Me.mnuFile_Join, Me.mnuFile_sep2, Me.mnuFile_LANHost, Me.mnuFile_LANJoin, Me.mnuFile_sep3, Me.mnuFile_NetworkClose, Me.mnuFile_CloseLANGame, Me.mnuFile_CloseGame})
        Me.mnuFile.Text = "&Game"
        '
        'mnuFile_New
        '
        Me.mnuFile_New.Index = 0
        Me.mnuFile_New.Text = "&New Game"
        '
        'mnuFile_sep1
        '
        Me.mnuFile_sep1.Index = 1
        Me.mnuFile_sep1.Text = "-"
        '
        'mnuFile_Host
        '
        Me.mnuFile_Host.Index = 2
        Me.mnuFile_Host.Text = "Host Internet Game"
        '
        'mnuFile_Join
        '
        Me.mnuFile_Join.Index = 3
        Me.mnuFile_Join.Text = "Join Internet Game"
        '
        'mnuFile_sep2
        '
        Me.mnuFile_sep2.Index = 4
        Me.mnuFile_sep2.Text = "-"
        '
        'mnuFile_LANHost
        '
        Me.mnuFile_LANHost.Index = 5
        Me.mnuFile_LANHost.Text = "Host LAN Game"
        '
        'mnuFile_LANJoin
        '
        Me.mnuFile_LANJoin.Index = 6
        Me.mnuFile_LANJoin.Text = "Join LAN Game"
        '
        'mnuFile_sep3
        '
        Me.mnuFile_sep3.Index = 7
        Me.mnuFile_sep3.Text = "-"
        '
        'mnuFile_NetworkClose
        '
        Me.mnuFile_NetworkClose.Enabled = False
        Me.mnuFile_NetworkClose.Index = 8
        Me.mnuFile_NetworkClose.Text = "Close Network Game"
        '
        'mnuFile_CloseLANGame
        '
        Me.mnuFile_CloseLANGame.Enabled = False
        Me.mnuFile_CloseLANGame.Index = 9
        Me.mnuFile_CloseLANGame.Text = "Close LAN Game"
        '
        'mnuFile_CloseGame
        '
        Me.mnuFile_CloseGame.Index = 10
        Me.mnuFile_CloseGame.Text = "&Close Game"
        '
        'mnuTools
        '
        Me.mnuTools.Index = 1
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuVisual, Me.mnuTools_sep1, Me.mnuOptions})
        Me.mnuTools.Text = "&Tools"
        '
        'mnuVisual
        '
        Me.mnuVisual.Index = 0
        Me.mnuVisual.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuvisual_opacity, Me.mnuVisual_sep1, Me.mnuvisual_background, Me.mnuChessBoard, Me.mnuChessPiece, Me.mnuTheme})
        Me.mnuVisual.Text = "Visualizations"
        '
        'mnuvisual_opacity
        '
        Me.mnuvisual_opacity.Index = 0
        Me.mnuvisual_opacity.Text = "Opacity"
        '
        'mnuVisual_sep1
        '
        Me.mnuVisual_sep1.Index = 1
        Me.mnuVisual_sep1.Text = "-"
        '
        'mnuvisual_background
        '
        Me.mnuvisual_background.Index = 2
        Me.mnuvisual_background.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnubackground_default, Me.mnubackground_red, Me.mnubackground_metal, Me.mnubackground_pink, Me.mnubackground_green, Me.mnubackground_blue, Me.mnubackground_rainbow})
        Me.mnuvisual_background.Text = "BackGround"
        '
        'mnubackground_default
        '
        Me.mnubackground_default.Index = 0
        Me.mnubackground_default.Text = "Default"
        '
        'mnubackground_red
        '
        Me.mnubackground_red.Index = 1
        Me.mnubackground_red.Text = "Red"
        '
        'mnubackground_metal
        '
        Me.mnubackground_metal.Index = 2
        Me.mnubackground_metal.Text = "Metal"
        '
        'mnubackground_pink
        '
        Me.mnubackground_pink.Index = 3
        Me.mnubackground_pink.Text = "Pink"
        '
        'mnubackground_green
        '
        Me.mnubackground_green.Index = 4
        Me.mnubackground_green.Text = "Green"
        '
        'mnubackground_blue
        '
        Me.mnubackground_blue.Index = 5
        Me.mnubackground_blue.Text = "Blue"
        '
        'mnubackground_rainbow
        '
        Me.mnubackground_rainbow.Index = 6
        Me.mnubackground_rainbow.Text = "RainBow"
        '
        'mnuChessBoard
        '
        Me.mnuChessBoard.Index = 3
        Me.mnuChessBoard.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuBoardDefault, Me.mnuBoardRed, Me.mnuBoardGreen, Me.mnuBoardBlack, Me.mnuGreenBrownie})
        Me.mnuChessBoard.Text = "Chess Board"
        '
        'mnuBoardDefault
        '
        Me.mnuBoardDefault.Index = 0
        Me.mnuBoardDefault.Text = "Default"
        '
        'mnuBoardRed
        '
        Me.mnuBoardRed.Index = 1
        Me.mnuBoardRed.Text = "Red"
        '
        'mnuBoardGreen
        '
        Me.mnuBoardGreen.Index = 2
        Me.mnuBoardGreen.Text = "Greeny Red"
        '
        'mnuBoardBlack
        '
        Me.mnuBoardBlack.Index = 3
        Me.mnuBoardBlack.Text = "Black n White"
        '
        'mnuGreenBrownie
        '
        Me.mnuGreenBrownie.Index = 4
        Me.mnuGreenBrownie.Text = "Green Brownie"
        '
        'mnuChessPiece
        '
        Me.mnuChessPiece.Index = 4
        Me.mnuChessPiece.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPieceDefault, Me.mnuPieceMaya, Me.mnuPieceKingDom, Me.mnuPieceDaldatec, Me.mnuPieceLucena})
        Me.mnuChessPiece.Text = "Chess Piece"
        '
        'mnuPieceDefault
        '
        Me.mnuPieceDefault.Index = 0
        Me.mnuPieceDefault.Text = "Default"
        '
        'mnuPieceMaya
        '
        Me.mnuPieceMaya.Index = 1
        Me.mnuPieceMaya.Text = "Maya"
        '
        'mnuPieceKingDom
        '
        Me.mnuPieceKingDom.Index = 2
        Me.mnuPieceKingDom.Text = "Kingdom"
        '
        'mnuPieceDaldatec
        '
        Me.mnuPieceDaldatec.Index = 3
        Me.mnuPieceDaldatec.Text = "Daldatec"
        '
        'mnuPieceLucena
        '
        Me.mnuPieceLucena.Index = 4
        Me.mnuPieceLucena.Text = "Lucena"
        '
        'mnuTheme
        '
        Me.mnuTheme.Index = 5
        Me.mnuTheme.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuThemeDefault, Me.mnuThemeBlackWhite, Me.mnuThemeDaldatec})
        Me.mnuTheme.Text = "Theme"
        '
        'mnuThemeDefault
        '
        Me.mnuThemeDefault.Index = 0
        Me.mnuThemeDefault.Text = "Default"
        '
        'mnuThemeBlackWhite
        '
        Me.mnuThemeBlackWhite.Index = 1
        Me.mnuThemeBlackWhite.Text = "Black n White"
        '
        'mnuThemeDaldatec
        '
        Me.mnuThemeDaldatec.Index = 2
        Me.mnuThemeDaldatec.Text = "Daldatec"
        '
        'mnuTools_sep1
        '
        Me.mnuTools_sep1.Index = 1
        Me.mnuTools_sep1.Text = "-"
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 2
        Me.mnuOptions.Text = "Options"
        '
        'mnuMain_sep1
        '
        Me.mnuMain_sep1.Index = 2
        Me.mnuMain_sep1.Text = "-"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 3
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAbout, Me.mnuHelp_sep1, Me.mnuMirolia})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 0
        Me.mnuAbout.Text = "&About ChessMania"
        '
        'mnuHelp_sep1
        '
        Me.mnuHelp_sep1.Index = 1
        Me.mnuHelp_sep1.Text = "-"
        '
        'mnuMirolia
        '
        Me.mnuMirolia.Index = 2
        Me.mnuMirolia.Text = "Mirolia Online"
        '
        'picCutLog
        '
        Me.picCutLog.BackColor = System.Drawing.Color.White
        Me.picCutLog.Location = New System.Drawing.Point(475, 45)
        Me.picCutLog.Name = "picCutLog"
        Me.picCutLog.Size = New System.Drawing.Size(122, 190)
        Me.picCutLog.TabIndex = 3
        Me.picCutLog.TabStop = False
        '
        'MayaPiece
        '
        Me.MayaPiece.ImageStream = CType(resources.GetObject("MayaPiece.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MayaPiece.TransparentColor = System.Drawing.Color.Transparent
        Me.MayaPiece.Images.SetKeyName(0, "")
        Me.MayaPiece.Images.SetKeyName(1, "")
        Me.MayaPiece.Images.SetKeyName(2, "")
        Me.MayaPiece.Images.SetKeyName(3, "")
        Me.MayaPiece.Images.SetKeyName(4, "")
        Me.MayaPiece.Images.SetKeyName(5, "")
        Me.MayaPiece.Images.SetKeyName(6, "")
        Me.MayaPiece.Images.SetKeyName(7, "")
        Me.MayaPiece.Images.SetKeyName(8, "")
        Me.MayaPiece.Images.SetKeyName(9, "")
        Me.MayaPiece.Images.SetKeyName(10, "")
        Me.MayaPiece.Images.SetKeyName(11, "")
        Me.MayaPiece.Images.SetKeyName(12, "")
        '
        'Daldatec
        '
        Me.Daldatec.ImageStream = CType(resources.GetObject("Daldatec.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Daldatec.TransparentColor = System.Drawing.Color.Transparent
        Me.Daldatec.Images.SetKeyName(0, "")
        Me.Daldatec.Images.SetKeyName(1, "")
        Me.Daldatec.Images.SetKeyName(2, "")
        Me.Daldatec.Images.SetKeyName(3, "")
        Me.Daldatec.Images.SetKeyName(4, "")
        Me.Daldatec.Images.SetKeyName(5, "")
        Me.Daldatec.Images.SetKeyName(6, "")
        Me.Daldatec.Images.SetKeyName(7, "")
        Me.Daldatec.Images.SetKeyName(8, "")
        Me.Daldatec.Images.SetKeyName(9, "")
        Me.Daldatec.Images.SetKeyName(10, "")
        Me.Daldatec.Images.SetKeyName(11, "")
        '
        'kingdom
        '
        Me.kingdom.ImageStream = CType(resources.GetObject("kingdom.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.kingdom.TransparentColor = System.Drawing.Color.Transparent
        Me.kingdom.Images.SetKeyName(0, "")
        Me.kingdom.Images.SetKeyName(1, "")
        Me.kingdom.Images.SetKeyName(2, "")
        Me.kingdom.Images.SetKeyName(3, "")
        Me.kingdom.Images.SetKeyName(4, "")
        Me.kingdom.Images.SetKeyName(5, "")
        Me.kingdom.Images.SetKeyName(6, "")
        Me.kingdom.Images.SetKeyName(7, "")
        Me.kingdom.Images.SetKeyName(8, "")
        Me.kingdom.Images.SetKeyName(9, "")
        Me.kingdom.Images.SetKeyName(10, "")
        Me.kingdom.Images.SetKeyName(11, "")
        '
        'Lucena
        '
        Me.Lucena.ImageStream = CType(resources.GetObject("Lucena.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Lucena.TransparentColor = System.Drawing.Color.Transparent
        Me.Lucena.Images.SetKeyName(0, "")
        Me.Lucena.Images.SetKeyName(1, "")
        Me.Lucena.Images.SetKeyName(2, "")
        Me.Lucena.Images.SetKeyName(3, "")
        Me.Lucena.Images.SetKeyName(4, "")
        Me.Lucena.Images.SetKeyName(5, "")
        Me.Lucena.Images.SetKeyName(6, "")
        Me.Lucena.Images.SetKeyName(7, "")
        Me.Lucena.Images.SetKeyName(8, "")
        Me.Lucena.Images.SetKeyName(9, "")
        Me.Lucena.Images.SetKeyName(10, "")
        Me.Lucena.Images.SetKeyName(11, "")
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(640, 478)
        Me.ContextMenu = Me.cntMnu_Main
        Me.ControlBox = False
        Me.Controls.Add(Me.picCutLog)
        Me.Controls.Add(Me.lstMove)
        Me.Controls.Add(Me.PicMainBoard)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VsChessMania v2 "
        CType(Me.PicMainBoard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCutLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PicMainBoard As System.Windows.Forms.PictureBox
    Friend WithEvents DefaultTheme As System.Windows.Forms.ImageList
    Friend WithEvents lstMove As System.Windows.Forms.ListView
    Friend WithEvents White As System.Windows.Forms.ColumnHeader
    Friend WithEvents Black As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_New As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_sep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_CloseGame As System.Windows.Forms.MenuItem
    Friend WithEvents cntMnu_Main As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuVisual As System.Windows.Forms.MenuItem
    Friend WithEvents mnuvisual_opacity As System.Windows.Forms.MenuItem
    Friend WithEvents picCutLog As System.Windows.Forms.PictureBox
    Friend WithEvents mnuHelp_sep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_Host As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_Join As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_sep3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_NetworkClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuvisual_background As System.Windows.Forms.MenuItem
    Friend WithEvents mnubackground_default As System.Windows.Forms.MenuItem
    Friend WithEvents mnubackground_red As System.Windows.Forms.MenuItem
    Friend WithEvents mnubackground_metal As System.Windows.Forms.MenuItem
    Friend WithEvents mnubackground_pink As System.Windows.Forms.MenuItem
    Friend WithEvents mnubackground_green As System.Windows.Forms.MenuItem
    Friend WithEvents mnubackground_blue As System.Windows.Forms.MenuItem
    Friend WithEvents mnubackground_rainbow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChessBoard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBoardDefault As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBoardRed As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBoardGreen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBoardBlack As System.Windows.Forms.MenuItem
    Friend WithEvents mnuVisual_sep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_sep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools_sep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMirolia As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGreenBrownie As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_sep2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_LANHost As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_LANJoin As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile_CloseLANGame As System.Windows.Forms.MenuItem
    Friend WithEvents MayaPiece As System.Windows.Forms.ImageList
    Friend WithEvents mnuChessPiece As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPieceDefault As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPieceMaya As System.Windows.Forms.MenuItem
    Friend WithEvents Daldatec As System.Windows.Forms.ImageList
    Friend WithEvents kingdom As System.Windows.Forms.ImageList
    Friend WithEvents mnuPieceKingDom As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPieceDaldatec As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPieceLucena As System.Windows.Forms.MenuItem
    Friend WithEvents Lucena As System.Windows.Forms.ImageList
    Friend WithEvents mnuTheme As System.Windows.Forms.MenuItem
    Friend WithEvents mnuThemeDefault As System.Windows.Forms.MenuItem
    Friend WithEvents mnuThemeBlackWhite As System.Windows.Forms.MenuItem
    Friend WithEvents mnuThemeDaldatec As System.Windows.Forms.MenuItem
End Class
