' Sets up a form for editing a per-user distribution list of ten rows, each with a text field
' (VTnn), a printer combo box (VTnn_DRA) and two check boxes (VTnn_NDB, VTnn_DRU). L_START is the
' entry point: it applies fonts and labels, opens the two ODBC connections, calls L_HOLE_VG, then
' fills and styles the rows. L_HOLE_VG reads one KAVOR row for the current Programmname and
' AppVar.BENUTZER through cnnPGMKAIBS, so the connections must be opened before it runs. That
' row's DRVOR string holds keyed items that UFModule.GetItemID reads back into the window position
' and every row's controls. The daKAVOR adapter, the dtKAVOR table and the x_pos/y_pos fields are
' shared state that later saving code can reuse.
Imports System.Data.Odbc
Imports GL

Partial Public Class KAL350VT
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Startup sequence for the form. The order matters: fonts are set before the rows are styled,
    ''' and the connections are opened before L_HOLE_VG queries KAVOR through cnnPGMKAIBS.
    ''' </summary>
    Sub L_START()
        KASOUT.START_INI()
        L_SCHRIST()
        PALAB(Me)
        ' Tooltip behaviour comes from the global settings, so the same switch and delay apply on
        ' every form that reads them.
        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY
        Me.Text = "Verteilerliste von '" & AppVar.BENUTZERNAME & "'"

        ' If either Open fails, the exception is not rethrown. Only -999 is stored in
        ' BAR_Global.DollarStatus, and startup goes on to L_HOLE_VG and the control setup anyway.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            BAR_Global.DollarStatus = -999
        End Try
        Me.Text = Me_Text

        ' Loads the saved settings and restores the window position before the printer lists are
        ' filled below.
        L_HOLE_VG()

        Dim vType As String       ' variabler speicher, induktionsvariable

        Dim myPrinterSettings As New System.Drawing.Printing.PrintDocument()
        ' InstalledPrinters enumerates printer names as strings. Every name is added to all ten
        ' printer combo boxes, so the ten lists always hold the same entries in the same order.
        For Each vType In Drawing.Printing.PrinterSettings.InstalledPrinters
            VT01_DRA.Items.Add(vType)
            VT02_DRA.Items.Add(vType)
            VT03_DRA.Items.Add(vType)
            VT04_DRA.Items.Add(vType)
            VT05_DRA.Items.Add(vType)
            VT06_DRA.Items.Add(vType)
            VT07_DRA.Items.Add(vType)
            VT08_DRA.Items.Add(vType)
            VT09_DRA.Items.Add(vType)
            VT10_DRA.Items.Add(vType)
        Next vType

        ' Each row gets four consecutive tab stops in the order text, printer, NDB check box, DRU
        ' check box, so row n starts at 4n-3. For example, VT03 gets 9, 10, 11 and 12, and VT10
        ' ends at 40.
        VT01.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VT01.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        VT01.TabIndex = 1
        VT01_DRA.ForeColor = BAR_Global.FARBE_ANZ_V
        VT01_DRA.BackColor = BAR_Global.FARBE_ANZ_H
        VT01_DRA.TabIndex = 2
        ' FromArgb with alpha 255 and red, green and blue all 235 gives an opaque light grey. All
        ' twenty check boxes use this same background.
        VT01_NDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT01_NDB.TabIndex = 3
        VT01_DRU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT01_DRU.TabIndex = 4

        VT02.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VT02.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        VT02.TabIndex = 5
        VT02_DRA.ForeColor = BAR_Global.FARBE_ANZ_V
        VT02_DRA.BackColor = BAR_Global.FARBE_ANZ_H
        VT02_DRA.TabIndex = 6
        VT02_NDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT02_NDB.TabIndex = 7
        VT02_DRU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT02_DRU.TabIndex = 8

        VT03.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VT03.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        VT03.TabIndex = 9
        VT03_DRA.ForeColor = BAR_Global.FARBE_ANZ_V
        VT03_DRA.BackColor = BAR_Global.FARBE_ANZ_H
        VT03_DRA.TabIndex = 10
        VT03_NDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT03_NDB.TabIndex = 11
        VT03_DRU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT03_DRU.TabIndex = 12

        VT04.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VT04.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        VT04.TabIndex = 13
        VT04_DRA.ForeColor = BAR_Global.FARBE_ANZ_V
        VT04_DRA.BackColor = BAR_Global.FARBE_ANZ_H
        VT04_DRA.TabIndex = 14
        VT04_NDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT04_NDB.TabIndex = 15
        VT04_DRU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT04_DRU.TabIndex = 16

        VT05.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VT05.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        VT05.TabIndex = 17
        VT05_DRA.ForeColor = BAR_Global.FARBE_ANZ_V
        VT05_DRA.BackColor = BAR_Global.FARBE_ANZ_H
        VT05_DRA.TabIndex = 18
        VT05_NDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT05_NDB.TabIndex = 19
        VT05_DRU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT05_DRU.TabIndex = 20

        VT06.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VT06.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        VT06.TabIndex = 21
        VT06_DRA.ForeColor = BAR_Global.FARBE_ANZ_V
        VT06_DRA.BackColor = BAR_Global.FARBE_ANZ_H
        VT06_DRA.TabIndex = 22
        VT06_NDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT06_NDB.TabIndex = 23
        VT06_DRU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT06_DRU.TabIndex = 24

        VT07.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VT07.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        VT07.TabIndex = 25
        VT07_DRA.ForeColor = BAR_Global.FARBE_ANZ_V
        VT07_DRA.BackColor = BAR_Global.FARBE_ANZ_H
        VT07_DRA.TabIndex = 26
        VT07_NDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT07_NDB.TabIndex = 27
        VT07_DRU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT07_DRU.TabIndex = 28

        VT08.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VT08.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        VT08.TabIndex = 29
        VT08_DRA.ForeColor = BAR_Global.FARBE_ANZ_V
        VT08_DRA.BackColor = BAR_Global.FARBE_ANZ_H
        VT08_DRA.TabIndex = 30
        VT08_NDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT08_NDB.TabIndex = 31
        VT08_DRU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT08_DRU.TabIndex = 32

        VT09.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VT09.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        VT09.TabIndex = 33
        VT09_DRA.ForeColor = BAR_Global.FARBE_ANZ_V
        VT09_DRA.BackColor = BAR_Global.FARBE_ANZ_H
        VT09_DRA.TabIndex = 34
        VT09_NDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT09_NDB.TabIndex = 35
        VT09_DRU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT09_DRU.TabIndex = 36

        VT10.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        VT10.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        VT10.TabIndex = 37
        VT10_DRA.ForeColor = BAR_Global.FARBE_ANZ_V
        VT10_DRA.BackColor = BAR_Global.FARBE_ANZ_H
        VT10_DRA.TabIndex = 38
        VT10_NDB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT10_NDB.TabIndex = 39
        VT10_DRU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        VT10_DRU.TabIndex = 40

        ' Puts the cursor in the first row's text field once setup is done.
        VT01.Focus()
    End Sub

    ''' <summary>
    ''' Reads the font style from BAR_Global.SCHRIST. Only the exact values "Bold" and "Regular"
    ''' change anything; any other value leaves the designer fonts as they are.
    ''' </summary>
    Private Sub L_SCHRIST()
        If BAR_Global.SCHRIST = "Bold" Then
            ' Schrifteinstellungen
            For Each C As Control In Me.Controls
                C.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf BAR_Global.SCHRIST = "Regular" Then
            ' Schrifteinstellungen
            For Each C As Control In Me.Controls
                C.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fetches or creates this user's KAVOR row, restores the window position from it, fills the
    ''' ten rows from its DRVOR string, and finally colours the F7 and F8 menu items.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Me.iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        ' The command is used only as the adapter's select command and is disposed in the Finally
        ' block.
        Dim x As New OdbcCommand

        'CommandText wird erstellt
        'command enthält command-text & db-Connection
        x.Parameters.Clear()

        ' * -> Alle Felder werden gewählt
        Try
            'command enthält command-text & db-Connection
            x.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, not by name. The two Parameters.Add calls
            ' must therefore stay in the order PROGRAMM, BENUTZER.
            x.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            x.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Programmname
            x.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            x.CommandType = CommandType.Text
            daKAVOR.SelectCommand = x
            ' Clearing the table first keeps rows from piling up if this method runs more than
            ' once.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' Achtung: Die CommandBuilder-Klasse muss mit 
            ' den selben Connection-Parametern wie der DataAdapter
            ' instanziert werden
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            ' The command builder derives the insert, update and delete statements from the select
            ' command above. Passing True makes the parameters use the column names. These
            ' commands are what let daKAVOR.Update write rows back.
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim vDrvor As String = ""
            ' A user with no saved row for this program gets a new row with X_POS and Y_POS both
            ' "0". It is written at once with Update, so later saves change an existing row
            ' instead of inserting a second one.
            If dtKAVOR.Rows.Count = 0 Then
                Dim NewROW As DataRow = dtKAVOR.NewRow
                UFModule.PutItemID(vDrvor, "X_POS", "0")
                UFModule.PutItemID(vDrvor, "Y_POS", "0")
                NewROW.Item("DRVOR") = vDrvor
                NewROW.Item("PROGRAMM") = Programmname
                NewROW.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(NewROW)
                daKAVOR.Update(dtKAVOR)
            Else
                ' When rows exist, only the first one is used, and its DRVOR string supplies every
                ' value read below.
                vDrvor = dtKAVOR.Rows.Item(0).Item("DRVOR")
            End If

            ' Both coordinates are converted with iBSInt before use. A freshly created row yields
            ' 0 for each.
            x_pos = iBSInt(UFModule.GetItemID(vDrvor, "X_POS"))
            y_pos = iBSInt(UFModule.GetItemID(vDrvor, "Y_POS"))
            ' Only x_pos is tested. A saved x of 0 centres the form even if y is not 0, while any
            ' other x places the form at (x_pos, y_pos) at its current width and height.
            If x_pos = 0 Then
                Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            Dim vIstAllerorts As Boolean
            Dim vheight As Integer
            Dim vwidth As Integer
            Dim vN As String

            vIstAllerorts = False
            vN = ""
            ' The saved position counts as on-screen if it is not past the right or bottom edge of some screen,
            ' offset included. With a single 1920-pixel-wide screen, an x_pos of 2000 counts as
            ' off-screen.
            For Each S As Screen In Screen.AllScreens
                ' vN collects the device names of the screens checked so far. The loop stops at
                ' the first screen that accepts the position.
                vN &= S.DeviceName
                vwidth = S.Bounds.Width
                vheight = S.Bounds.Height
                If x_pos <= S.Bounds.Left + vwidth AndAlso y_pos <= S.Bounds.Top + vheight Then
                    vIstAllerorts = True
                    Exit For
                End If
            Next S
            ' When no screen accepts the saved position, the tsm_NORM menu item's click handler is
            ' triggered through PerformClick.
            If vIstAllerorts = False Then
                tsm_NORM.PerformClick()
            End If

            ' Each row is restored from four DRVOR keys: VTnn and VTnn_DRA as text, and VTnn_NDB
            ' and VTnn_DRU as flags. A check box is ticked only when its stored value is exactly
            ' "T"; any other value, including a missing key, leaves it unticked.
            VT01.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT01"))
            ' The printer name is assigned as text here, while the printer lists are filled only
            ' after this method returns in L_START.
            VT01_DRA.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT01_DRA"))
            If iBSStr(UFModule.GetItemID(vDrvor, "VT01_NDB")) = "T" Then
                VT01_NDB.Checked = True
            Else
                VT01_NDB.Checked = False
            End If
            If iBSStr(UFModule.GetItemID(vDrvor, "VT01_DRU")) = "T" Then
                VT01_DRU.Checked = True
            Else
                VT01_DRU.Checked = False
            End If
            VT02.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT02"))
            VT02_DRA.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT02_DRA"))
            If iBSStr(UFModule.GetItemID(vDrvor, "VT02_NDB")) = "T" Then
                VT02_NDB.Checked = True
            Else
                VT02_NDB.Checked = False
            End If
            If iBSStr(UFModule.GetItemID(vDrvor, "VT02_DRU")) = "T" Then
                VT02_DRU.Checked = True
            Else
                VT02_DRU.Checked = False
            End If
            VT03.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT03"))
            VT03_DRA.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT03_DRA"))
            If iBSStr(UFModule.GetItemID(vDrvor, "VT03_NDB")) = "T" Then
                VT03_NDB.Checked = True
            Else
                VT03_NDB.Checked = False
            End If
            If iBSStr(UFModule.GetItemID(vDrvor, "VT03_DRU")) = "T" Then
                VT03_DRU.Checked = True
            Else
                VT03_DRU.Checked = False
            End If
            VT04.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT04"))
            VT04_DRA.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT04_DRA"))
            If iBSStr(UFModule.GetItemID(vDrvor, "VT04_NDB")) = "T" Then
                VT04_NDB.Checked = True
            Else
                VT04_NDB.Checked = False
            End If
            If iBSStr(UFModule.GetItemID(vDrvor, "VT04_DRU")) = "T" Then
                VT04_DRU.Checked = True
            Else
                VT04_DRU.Checked = False
            End If
            VT05.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT05"))
            VT05_DRA.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT05_DRA"))
            If iBSStr(UFModule.GetItemID(vDrvor, "VT05_NDB")) = "T" Then
                VT05_NDB.Checked = True
            Else
                VT05_NDB.Checked = False
            End If
            If iBSStr(UFModule.GetItemID(vDrvor, "VT05_DRU")) = "T" Then
                VT05_DRU.Checked = True
            Else
                VT05_DRU.Checked = False
            End If
            VT06.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT06"))
            VT06_DRA.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT06_DRA"))
            If iBSStr(UFModule.GetItemID(vDrvor, "VT06_NDB")) = "T" Then
                VT06_NDB.Checked = True
            Else
                VT06_NDB.Checked = False
            End If
            If iBSStr(UFModule.GetItemID(vDrvor, "VT06_DRU")) = "T" Then
                VT06_DRU.Checked = True
            Else
                VT06_DRU.Checked = False
            End If
            VT07.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT07"))
            VT07_DRA.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT07_DRA"))
            If iBSStr(UFModule.GetItemID(vDrvor, "VT07_NDB")) = "T" Then
                VT07_NDB.Checked = True
            Else
                VT07_NDB.Checked = False
            End If
            If iBSStr(UFModule.GetItemID(vDrvor, "VT07_DRU")) = "T" Then
                VT07_DRU.Checked = True
            Else
                VT07_DRU.Checked = False
            End If
            ' Reads the same VT07 keys from the same string as the block just above, so the
            ' resulting control values are the same.
            VT07.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT07"))
            VT07_DRA.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT07_DRA"))
            If iBSStr(UFModule.GetItemID(vDrvor, "VT07_NDB")) = "T" Then
                VT07_NDB.Checked = True
            Else
                VT07_NDB.Checked = False
            End If
            If iBSStr(UFModule.GetItemID(vDrvor, "VT07_DRU")) = "T" Then
                VT07_DRU.Checked = True
            Else
                VT07_DRU.Checked = False
            End If
            VT08.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT08"))
            VT08_DRA.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT08_DRA"))
            If iBSStr(UFModule.GetItemID(vDrvor, "VT08_NDB")) = "T" Then
                VT08_NDB.Checked = True
            Else
                VT08_NDB.Checked = False
            End If
            If iBSStr(UFModule.GetItemID(vDrvor, "VT08_DRU")) = "T" Then
                VT08_DRU.Checked = True
            Else
                VT08_DRU.Checked = False
            End If
            VT09.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT09"))
            VT09_DRA.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT09_DRA"))
            If iBSStr(UFModule.GetItemID(vDrvor, "VT09_NDB")) = "T" Then
                VT09_NDB.Checked = True
            Else
                VT09_NDB.Checked = False
            End If
            If iBSStr(UFModule.GetItemID(vDrvor, "VT09_DRU")) = "T" Then
                VT09_DRU.Checked = True
            Else
                VT09_DRU.Checked = False
            End If
            ' The last row uses the same key pattern, which ends the ten rows read from DRVOR.
            VT10.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT10"))
            VT10_DRA.Text = iBSStr(UFModule.GetItemID(vDrvor, "VT10_DRA"))
            If iBSStr(UFModule.GetItemID(vDrvor, "VT10_NDB")) = "T" Then
                VT10_NDB.Checked = True
            Else
                VT10_NDB.Checked = False
            End If
            If iBSStr(UFModule.GetItemID(vDrvor, "VT10_DRU")) = "T" Then
                VT10_DRU.Checked = True
            Else
                VT10_DRU.Checked = False
            End If

        Catch EX As Exception
            ' Any failure in the query, the row creation or the control filling is passed to
            ' Fehlermeldung with the current stack trace. Exit Sub then skips the menu colouring
            ' below, and controls filled before the error keep their values.
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, EX, False, "")
            Exit Sub
        Finally
            ' The command is disposed whether the block finishes normally or fails, including
            ' after the Exit Sub in the Catch block.
            x.Dispose()
        End Try

        ' Zuweisung der Menufarben
        F7.ForeColor = BAR_Global.F7_FARBE_V
        ' The F7 and F8 colours are applied only when the settings loaded without an exception.
        F7.BackColor = BAR_Global.F7_FARBE_H
        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H
    End Sub

End Class
