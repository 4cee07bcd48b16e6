' Shows a road's design settings in a grid and builds an editor object for a chosen command string
' on a shared panel. LoadDesignData fetches the settings list, writes one grid row per item and
' has each item draw itself into Panel1. findTabNum takes a command string and first compares it
' with the fid of the editor it built last time, calling fixupcontrols and dropping that editor
' when they differ. It then creates the editor class for that command on Panel1, attaches its
' events to this form's handler subs, sets the GroupBox3 caption and returns a number. The
' settings list and currentTab are the state shared between calls. The grid click handler reads
' settings by row index, so it depends on LoadDesignData having filled both the list and the grid
' rows in the same order.
Imports ardLibraries
Imports ardLibraries.modSC
Imports modelViewerSuite.ardSettings
Imports LANTERIXApi

Public Class MIROVANBfrmVisDesignDataEdit
    ''' <summary>
    ''' Holds whichever editor findTabNum built last, typed as the shared IEditor2 interface so that
    ''' its fid can be compared on the next call whatever its concrete class is.
    ''' </summary>
    Dim currentTab As IEditor2 'tab currently being editted
    ''' <summary>
    ''' Each field keeps the one live editor for one command. The digits in a field name do not
    ''' match the number findTabNum returns: "Dat01" fills tab3 and returns 1. Events are attached
    ''' with AddHandler in findTabNum rather than through Handles clauses.
    ''' </summary>
    WithEvents tab3 As clsEd2Tab3
    WithEvents tab1 As clsEd2Tab1
    WithEvents tab4 As clsEd2Tab4
    WithEvents tab5 As clsed2Tab5
    WithEvents tab6 As clsEd2Tab6
    WithEvents tab7 As clsEd2Tab7
    WithEvents tab8 As clsEd2Tab8
    WithEvents tab9 As clsEd2Tab9
    WithEvents tab10 As clsEd2Tab10
    WithEvents tab11 As clsEd2Tab11
    WithEvents tab12 As clsEd2Tab12
    WithEvents tab13 As clsEd2Tab13
    WithEvents tab14 As clsEd2Tab14
    WithEvents tab15 As clsEd2Tab15
    WithEvents tab16 As clsEd2Tab16
    WithEvents tab17 As clsEd2Tab17
    WithEvents tab18 As clsEd2Tab18
    WithEvents tab19 As clsEd2Tab19
    WithEvents tab20 As clsEd2Tab20
    WithEvents tab21 As clsEd2Tab21
    WithEvents tab22 As clsEd2Tab22
    WithEvents tab23 As clsEd2Tab23
    WithEvents tab24 As clsEd2Tab24
    WithEvents tab25 As clsEd2Tab25
    WithEvents tab26 As clsEd2Tab26
    WithEvents tab27 As clsEd2Tab27
    WithEvents tab28 As clsEd2Tab28
    WithEvents tab29 As clsEd2Tab29
    WithEvents tab30 As clsEd2Tab30
    WithEvents tab31 As clsEd2Tab31
    WithEvents tab32 As clsEd2Tab32
    WithEvents tab33 As clsEd2Tab33
    WithEvents tab34 As clsEd2Tab34
    WithEvents tab35 As clsEd2Tab35
    WithEvents tab36 As clsEd2Tab36
    WithEvents tab37 As clsEd2Tab37
    WithEvents tab38 As clsEd2Tab38
    WithEvents tab39 As clsEd2Tab39
    WithEvents tab40 As clsEd2Tab40
    WithEvents tab41 As clsEd2Tab41
    WithEvents tab42 As clsEd2Tab42
    WithEvents tab43 As clsEd2Tab43
    WithEvents tab44 As clsEd2Tab44
    WithEvents tab45 As clsEd2Tab45
    WithEvents tab46 As clsEd2Tab46
    WithEvents tab47 As clsEd2Tab47
    WithEvents tab48 As clsEd2Tab48
    WithEvents tab49 As clsEd2Tab49
    WithEvents tab50 As clsEd2Tab50
    WithEvents tab51 As clsEd2Tab51
    WithEvents tab52 As clsEd2Tab52
    WithEvents tab53 As clsEd2Tab53
    WithEvents tab54 As clsEd2Tab54
    WithEvents tab55 As clsEd2Tab55
    WithEvents tab56 As clsEd2Tab56
    WithEvents tab57 As clsEd2Tab57
    WithEvents tab58 As clsEd2Tab58
    ''' <summary>
    ''' Used only by the "Var068" case, which returns 68.
    ''' </summary>
    WithEvents tab68 As clsEd2Tab68
    ''' <summary>
    ''' Filled by LoadDesignData. Position n in this list corresponds to grid row n, and the click
    ''' handler relies on that when it indexes the list with the selected row.
    ''' </summary>
    Dim settings As List(Of IDataStore)
    ''' <summary>
    ''' Row i of flexPanel gets the display string of item i, and every item writes its controls
    ''' into the same Panel1, so a panel that already holds content receives all items together.
    ''' </summary>
    Public Sub LoadDesignData(RoadName As String)
        settings = returnRoadDesignSettings(RoadName)
        ' Starts at -1 and is incremented before use, so the first item lands in row 0. With three
        ' settings the loop writes rows 0, 1 and 2.
        Dim i As Integer = -1
        For Each item In settings
            i += 1
            ' Must run before the row is indexed on the next line, so that row i exists when its
            ' first cell is assigned.
            addrowtoflexIfNeeded(i, flexPanel)
            flexPanel.Rows.Item(i).Cells(0).Value = item.makeFormString()
            ' Every item gets the same panel and the same two numeric arguments, so the drawing
            ' for all items goes into one shared container rather than into one panel per row.
            item.writePanel(Panel1, 0.0, 10000)
        Next
    End Sub
    ''' <summary>
    ''' Maps a command string to a result number and, as a side effect, replaces currentTab with a
    ''' newly built editor for that command. For example, "WARP" returns 12, puts a new clsEd2Tab14
    ''' into tab14 and currentTab, and sets the caption from GETTEXT id 3036. Only the exact strings
    ''' listed below produce an editor.
    ''' </summary>
    Function findTabNum(dataStr As String) As Integer
        '        When this code was lifted from code for onscreen y ou didnt need the fid to work

        'On continuation calls it needed specifics so this is replicated here
        '12 march 2015
        If Not currentTab Is Nothing Then
            ' When the string equals the current editor's fid, nothing is reset. The Select below
            ' still runs, though, and builds a new editor for the same command, which then
            ' replaces the old one in currentTab.
            If currentTab.fid = dataStr Then
            Else
                ' Called while currentTab still refers to the outgoing editor, because it is
                ' cleared only on the next line. Any tidy-up written in fixupcontrols can
                ' therefore still reach that editor.
                fixupcontrols()
                'Not the same so reset
                currentTab = Nothing
            End If
        End If

        ' Each matched case follows the same order: set the return value, set the GroupBox3
        ' caption, create the editor with Panel1 and the command string, attach dataEditE and
        ' buttonclick (plus extra events for some editors), and store the editor in currentTab.
        Select Case dataStr
            ' "Dat01" returns 1 and builds clsEd2Tab3 into tab3, so the return number, the field
            ' suffix and the class suffix do not line up here.
            Case "Dat01"
                findTabNum = 1
                '<IsStr> <HasDialog>
                tab3 = New clsEd2Tab3(Panel1, dataStr)
                ' Subscribed on the newly created instance only. Any earlier instance that was
                ' held in tab3 keeps the subscriptions it was given when it was created.
                AddHandler tab3.dataEditE, AddressOf dataEdit
                currentTab = tab3
                AddHandler tab3.buttonclick, AddressOf ed2getchainage
                GroupBox3.Text = GETTEXT(1090, "Templates")

            Case "INSERT LEG"
                '      <ColumnHead=" INSERT LEG"/>
                findTabNum = 2
                GroupBox3.Text = GETTEXT(1112, "Templates")

                tab4 = New clsEd2Tab4(Panel1, dataStr)
                AddHandler tab4.dataEditE, AddressOf dataEdit
                AddHandler tab4.buttonclick, AddressOf ed2getchainage
                currentTab = tab4
            Case "VARY LEG"
                'Must only have offsets vary at both end
                'otherwise a Vary . It is possible that the last leg must be 
                'changed from an insert leg to a vary leg.
                '<IsStrg><hasDialog><ColumnHead="Vary Leg"/>
                findTabNum = 3
                tab5 = New clsed2Tab5(Panel1, dataStr)
                AddHandler tab5.dataEditE, AddressOf dataEdit
                AddHandler tab5.buttonclick, AddressOf ed2getchainage
                currentTab = tab5
                GroupBox3.Text = GETTEXT(1125, "Templates")

            Case "DELETE LEG"
                'Delete a leg of the code
                '<OLD/?? IsNoStr></IsNoStr>
                '             <ColumnHead=" DELETE LEG"/>
                findTabNum = 4
                tab6 = New clsEd2Tab6(Panel1, dataStr)
                AddHandler tab6.dataEditE, AddressOf dataEdit
                AddHandler tab6.buttonclick, AddressOf ed2getchainage
                currentTab = tab6
                GroupBox3.Text = GETTEXT(1130, "Templates")

            Case "ALIGNMENT SLOPE AND OFFSET"

                findTabNum = 5
                GroupBox3.Text = GETTEXT(1137, "Templates")

                tab7 = New clsEd2Tab7(Panel1, dataStr)
                AddHandler tab7.dataEditE, AddressOf dataEdit
                AddHandler tab7.buttonclick, AddressOf ed2getchainage
                currentTab = tab7
            Case "WIDEN TO ALIGNMENT"
                findTabNum = 6
                ' Uses the same GETTEXT id, 1137, as "ALIGNMENT SLOPE AND OFFSET", so both
                ' commands get the same caption while building different editors (tab8 and tab7).
                GroupBox3.Text = GETTEXT(1137, "Templates")

                tab8 = New clsEd2Tab8(Panel1, dataStr)
                AddHandler tab8.dataEditE, AddressOf dataEdit
                AddHandler tab8.buttonclick, AddressOf ed2getchainage
                currentTab = tab8
            Case "USE PROFILE"
                '                       <IsStr><hasDialog><ColumnHead=" Use Profile"/>
                findTabNum = 7
                GroupBox3.Text = GETTEXT(1144, "Templates")

                tab9 = New clsEd2Tab9(Panel1, dataStr)
                AddHandler tab9.dataEditE, AddressOf dataEdit
                AddHandler tab9.buttonclick, AddressOf ed2getchainage
                currentTab = tab9
            Case "LABEL TO SURFACE"
                '                   <IsStr> </IsStr><hasDialog><ColumnHead="Label to Surface"/>
                findTabNum = 8
                GroupBox3.Text = GETTEXT(3008, "Templates")

                tab10 = New clsEd2Tab10(Panel1, dataStr)
                AddHandler tab10.dataEditE, AddressOf dataEdit
                AddHandler tab10.buttonclick, AddressOf ed2getchainage
                currentTab = tab10
            Case "INSERT WITH SURFACE"
                '          <ColumnHead=" Insert with Surface"/>
                findTabNum = 9
                GroupBox3.Text = GETTEXT(3017, "Templates")

                tab11 = New clsEd2Tab11(Panel1, dataStr)
                AddHandler tab11.dataEditE, AddressOf dataEdit
                AddHandler tab11.buttonclick, AddressOf ed2getchainage
                currentTab = tab11
            ' Builds tab12 and returns 10. The separate "CONDITIONAL DELETE" case further down
            ' builds tab17 and returns 15.
            Case "DELETEOUTSIDE"
                'NEW Delete outside design profile
                'fid can be set on this command
                '<ColumnHead=" Conditional Delete"/>
                findTabNum = 10
                GroupBox3.Text = GETTEXT(3023, "Templates")

                tab12 = New clsEd2Tab12(Panel1, dataStr)
                AddHandler tab12.dataEditE, AddressOf dataEdit
                AddHandler tab12.buttonclick, AddressOf ed2getchainage
                currentTab = tab12
            Case "WARP TO XFALL"
                findTabNum = 11
                GroupBox3.Text = GETTEXT(3029, "Templates")

                tab13 = New clsEd2Tab13(Panel1, dataStr)
                AddHandler tab13.dataEditE, AddressOf dataEdit
                AddHandler tab13.buttonclick, AddressOf ed2getchainage
                currentTab = tab13
            Case "WARP"
                findTabNum = 12
                GroupBox3.Text = GETTEXT(3036, "Templates")

                tab14 = New clsEd2Tab14(Panel1, dataStr)
                AddHandler tab14.dataEditE, AddressOf dataEdit
                AddHandler tab14.buttonclick, AddressOf ed2getchainage
                currentTab = tab14
            Case "COPY LABEL"
                findTabNum = 13
                GroupBox3.Text = GETTEXT(3542, "Templates")


                tab15 = New clsEd2Tab15(Panel1, dataStr)
                AddHandler tab15.dataEditE, AddressOf dataEdit
                AddHandler tab15.buttonclick, AddressOf ed2getchainage
                ' One of three editors (tab15, tab29 and tab35) that also route comboEditE to
                ' comboedit.
                AddHandler tab15.comboEditE, AddressOf comboedit
                currentTab = tab15
            Case "INTERPOLATE"
                '                   <IsStr> </IsStr><hasDialog><ColumnHead="Interpolate"/>
                findTabNum = 14
                GroupBox3.Text = GETTEXT(3065, "Templates")

                tab16 = New clsEd2Tab16(Panel1, dataStr)
                AddHandler tab16.dataEditE, AddressOf dataEdit
                AddHandler tab16.buttonclick, AddressOf ed2getchainage
                currentTab = tab16
            Case "CONDITIONAL DELETE"
                findTabNum = 15
                ' The caption is a fixed literal rather than a GETTEXT lookup, so it stays the
                ' same whatever GETTEXT would return. The same holds for every other case that
                ' assigns a quoted caption directly.
                GroupBox3.Text = "Conditional Delete"
                tab17 = New clsEd2Tab17(Panel1, dataStr)
                AddHandler tab17.dataEditE, AddressOf dataEdit
                AddHandler tab17.buttonclick, AddressOf ed2getchainage
                currentTab = tab17
            ' "Dat16" returns 16 and builds tab18. The separate "BATTERS" case returns 18 and
            ' builds tab20, so the two strings reach different editors.
            Case "Dat16" '"BATTERS"
                findTabNum = 16
                GroupBox3.Text = GETTEXT(2834, "Templates")


                tab18 = New clsEd2Tab18(Panel1, dataStr)
                AddHandler tab18.dataEditE, AddressOf dataEdit
                AddHandler tab18.buttonclick, AddressOf ed2getchainage
                currentTab = tab18

            Case "Dat17"
                findTabNum = 17
                GroupBox3.Text = GETTEXT(2983, "Templates")

                tab19 = New clsEd2Tab19(Panel1, dataStr)
                AddHandler tab19.dataEditE, AddressOf dataEdit
                AddHandler tab19.buttonclick, AddressOf ed2getchainage
                currentTab = tab19
            Case "BATTERS"
                findTabNum = 18
                GroupBox3.Text = GETTEXT(914, "Templates")

                tab20 = New clsEd2Tab20(Panel1, dataStr)
                AddHandler tab20.dataEditE, AddressOf dataEdit
                AddHandler tab20.buttonclick, AddressOf ed2getchainage
                currentTab = tab20

            Case "FIXBATTERS"

                findTabNum = 19
                GroupBox3.Text = GETTEXT(921, "Templates")

                tab21 = New clsEd2Tab21(Panel1, dataStr)
                AddHandler tab21.dataEditE, AddressOf dataEdit
                AddHandler tab21.buttonclick, AddressOf ed2getchainage
                currentTab = tab21
                '                   <IsStrg><HasDialog><ColumnHead="Variable Batters - (File)"/>
            Case "CONBATTERS"
                findTabNum = 20
                GroupBox3.Text = GETTEXT(2862, "Templates")

                tab22 = New clsEd2Tab22(Panel1, dataStr)
                AddHandler tab22.dataEditE, AddressOf dataEdit
                AddHandler tab22.buttonclick, AddressOf ed2getchainage
                currentTab = tab22

            Case "COMPLEX"
                findTabNum = 21
                GroupBox3.Text = GETTEXT(2876, "Templates")
                tab23 = New clsEd2Tab23(Panel1, dataStr)
                AddHandler tab23.dataEditE, AddressOf dataEdit
                AddHandler tab23.buttonclick, AddressOf ed2getchainage
                currentTab = tab23

            Case "BASICSLOPE"
                findTabNum = 22
                GroupBox3.Text = "Basic Slope"
                tab24 = New clsEd2Tab24(Panel1, dataStr)
                AddHandler tab24.dataEditE, AddressOf dataEdit
                AddHandler tab24.buttonclick, AddressOf ed2getchainage
                currentTab = tab24
            Case "DAYLIGHT BASIN"
                findTabNum = 23
                GroupBox3.Text = "Daylight Basin"
                tab25 = New clsEd2Tab25(Panel1, dataStr)
                AddHandler tab25.dataEditE, AddressOf dataEdit
                AddHandler tab25.buttonclick, AddressOf ed2getchainage
                currentTab = tab25

            Case "SPECIAL DRAINS"
                findTabNum = 24
                GroupBox3.Text = GETTEXT(4780, "Templates")

                tab26 = New clsEd2Tab26(Panel1, dataStr)
                AddHandler tab26.dataEditE, AddressOf dataEdit
                AddHandler tab26.buttonclick, AddressOf ed2getchainage
                currentTab = tab26
            Case "Dat25"
                findTabNum = 25
                GroupBox3.Text = GETTEXT(2839, "Templates")
                tab27 = New clsEd2Tab27(Panel1, dataStr)
                AddHandler tab27.dataEditE, AddressOf dataEdit
                AddHandler tab27.buttonclick, AddressOf ed2getchainage
                currentTab = tab27
            Case "DESIGN ALIGNMENT"
                findTabNum = 26
                GroupBox3.Text = GETTEXT(937, "Templates")
                tab28 = New clsEd2Tab28(Panel1, dataStr)
                AddHandler tab28.dataEditE, AddressOf dataEdit
                AddHandler tab28.buttonclick, AddressOf ed2getchainage
                ' "DESIGN ALIGNMENT" is the first of seven editors (tab28 to tab32, tab34 and
                ' tab35) whose buttonColour event is routed to colourbutton.
                AddHandler tab28.buttonColour, AddressOf colourbutton
                currentTab = tab28
            Case "DESIGN LABEL"
                findTabNum = 27
                GroupBox3.Text = GETTEXT(2910, "Templates")
                tab29 = New clsEd2Tab29(Panel1, dataStr)
                AddHandler tab29.dataEditE, AddressOf dataEdit
                AddHandler tab29.buttonclick, AddressOf ed2getchainage
                ' tab29 subscribes to the most events of the cases up to this point: dataEditE,
                ' buttonclick, buttonColour and comboEditE.
                AddHandler tab29.buttonColour, AddressOf colourbutton

                AddHandler tab29.comboEditE, AddressOf comboedit
                currentTab = tab29
            Case "DRAIN ENVELOPES"
                findTabNum = 28
                GroupBox3.Text = GETTEXT(3532, "Templates") '"Drain Envelopes"
                tab30 = New clsEd2Tab30(Panel1, dataStr)
                AddHandler tab30.dataEditE, AddressOf dataEdit
                AddHandler tab30.buttonclick, AddressOf ed2getchainage
                AddHandler tab30.buttonColour, AddressOf colourbutton

                currentTab = tab30
            Case "EXISTING ALIGNMENT"
                findTabNum = 29
                GroupBox3.Text = GETTEXT(963, "Templates")
                tab31 = New clsEd2Tab31(Panel1, dataStr)
                AddHandler tab31.dataEditE, AddressOf dataEdit
                AddHandler tab31.buttonclick, AddressOf ed2getchainage
                AddHandler tab31.buttonColour, AddressOf colourbutton
                currentTab = tab31

                '           <IsStr> </IsStr><hasDialog><ColumnHead="Existing Alignment"/> 
            Case "PROFILE"

                findTabNum = 30
                GroupBox3.Text = "Profile"
                tab32 = New clsEd2Tab32(Panel1, dataStr)
                AddHandler tab32.dataEditE, AddressOf dataEdit
                AddHandler tab32.buttonclick, AddressOf ed2getchainage
                AddHandler tab32.buttonColour, AddressOf colourbutton
                currentTab = tab32
                'The following are new routines to replace subgrade code

                '<IsStrg><HasDialog></IsStrg><ColumnHead="Profile (Design)"/>
            Case "RESHEET"
                findTabNum = 31
                GroupBox3.Text = "Resheet"
                tab33 = New clsEd2Tab33(Panel1, dataStr)
                AddHandler tab33.dataEditE, AddressOf dataEdit
                AddHandler tab33.buttonclick, AddressOf ed2getchainage
                currentTab = tab33
            ' The text in parentheses is part of the match, so "USE PROFILE (Alignment)", "USE
            ' PROFILE (Code)" and plain "USE PROFILE" select three different editors: tab34, tab35
            ' and tab9.
            Case "USE PROFILE (Alignment)"
                findTabNum = 32
                GroupBox3.Text = GETTEXT(4810, "Templates")
                tab34 = New clsEd2Tab34(Panel1, dataStr)
                AddHandler tab34.dataEditE, AddressOf dataEdit
                AddHandler tab34.buttonclick, AddressOf ed2getchainage
                AddHandler tab34.buttonColour, AddressOf colourbutton
                currentTab = tab34
            Case "USE PROFILE (Code)"
                findTabNum = 33
                GroupBox3.Text = GETTEXT(4811, "Templates")
                tab35 = New clsEd2Tab35(Panel1, dataStr)
                AddHandler tab35.dataEditE, AddressOf dataEdit
                AddHandler tab35.buttonclick, AddressOf ed2getchainage
                AddHandler tab35.buttonColour, AddressOf colourbutton
                AddHandler tab35.comboEditE, AddressOf comboedit
                currentTab = tab35

            Case "Dat34"
                findTabNum = 34
                GroupBox3.Text = GETTEXT(1053, "Templates")
                tab36 = New clsEd2Tab36(Panel1, dataStr)
                AddHandler tab36.dataEditE, AddressOf dataEdit
                AddHandler tab36.buttonclick, AddressOf ed2getchainage
                currentTab = tab36
            Case "Dat35"
                findTabNum = 35
                GroupBox3.Text = GETTEXT(1165, "Templates")
                tab37 = New clsEd2Tab37(Panel1, dataStr)
                AddHandler tab37.dataEditE, AddressOf dataEdit
                AddHandler tab37.buttonclick, AddressOf ed2getchainage
                currentTab = tab37
            ' The three "V5…(L)" strings and "SUBGRADETEMPLATE" return 36 to 39 and build tab38 to
            ' tab41 respectively, each with only the two common events attached.
            Case "V5TEMPLATESUBGRADE(L)"
                findTabNum = 36
                GroupBox3.Text = GETTEXT(2940, "Templates")
                tab38 = New clsEd2Tab38(Panel1, dataStr)
                AddHandler tab38.dataEditE, AddressOf dataEdit
                AddHandler tab38.buttonclick, AddressOf ed2getchainage
                currentTab = tab38
                '       </IsStrg><HasDialog><ColumnHead="Subgrade Template (Lib)"/>
            Case "V5TABLESUBGRADE(L)"
                findTabNum = 37
                GroupBox3.Text = GETTEXT(2946, "Templates")
                tab39 = New clsEd2Tab39(Panel1, dataStr)
                AddHandler tab39.dataEditE, AddressOf dataEdit
                AddHandler tab39.buttonclick, AddressOf ed2getchainage
                currentTab = tab39
            Case "V5GRAPHICSUBGRADE(L)"
                findTabNum = 38
                GroupBox3.Text = GETTEXT(2951, "Templates")
                tab40 = New clsEd2Tab40(Panel1, dataStr)
                AddHandler tab40.dataEditE, AddressOf dataEdit
                AddHandler tab40.buttonclick, AddressOf ed2getchainage
                currentTab = tab40
            Case "SUBGRADETEMPLATE"
                findTabNum = 39
                GroupBox3.Text = GETTEXT(2955, "Templates")
                tab41 = New clsEd2Tab41(Panel1, dataStr)
                AddHandler tab41.dataEditE, AddressOf dataEdit
                AddHandler tab41.buttonclick, AddressOf ed2getchainage
                currentTab = tab41
            Case "Dat40"
                findTabNum = 40
                GroupBox3.Text = GETTEXT(2991, "Templates")
                tab42 = New clsEd2Tab42(Panel1, dataStr)
                AddHandler tab42.dataEditE, AddressOf dataEdit
                AddHandler tab42.buttonclick, AddressOf ed2getchainage
                currentTab = tab42
            Case "Dat41"
                findTabNum = 41
                GroupBox3.Text = GETTEXT(2961, "Templates")
                tab43 = New clsEd2Tab43(Panel1, dataStr)
                AddHandler tab43.dataEditE, AddressOf dataEdit
                AddHandler tab43.buttonclick, AddressOf ed2getchainage
                currentTab = tab43
            Case "Dat42"
                findTabNum = 42
                GroupBox3.Text = GETTEXT(3091, "Templates")
                tab44 = New clsEd2Tab44(Panel1, dataStr)
                AddHandler tab44.dataEditE, AddressOf dataEdit
                AddHandler tab44.buttonclick, AddressOf ed2getchainage
                currentTab = tab44
            Case "Dat43"
                findTabNum = 43
                GroupBox3.Text = GETTEXT(989, "Templates")
                tab45 = New clsEd2Tab45(Panel1, dataStr)
                AddHandler tab45.dataEditE, AddressOf dataEdit
                AddHandler tab45.buttonclick, AddressOf ed2getchainage
                currentTab = tab45
            Case "Dat44"
                findTabNum = 44
                GroupBox3.Text = GETTEXT(996, "Templates")
                tab46 = New clsEd2Tab46(Panel1, dataStr)
                AddHandler tab46.dataEditE, AddressOf dataEdit
                AddHandler tab46.buttonclick, AddressOf ed2getchainage
                currentTab = tab46
            Case "Dat45"
                findTabNum = 45
                GroupBox3.Text = GETTEXT(1003, "Templates")
                tab47 = New clsEd2Tab47(Panel1, dataStr)
                AddHandler tab47.dataEditE, AddressOf dataEdit
                AddHandler tab47.buttonclick, AddressOf ed2getchainage
                currentTab = tab47
            Case "Dat46"
                findTabNum = 46
                GroupBox3.Text = GETTEXT(1010, "Templates")
                tab48 = New clsEd2Tab48(Panel1, dataStr)
                AddHandler tab48.dataEditE, AddressOf dataEdit
                AddHandler tab48.buttonclick, AddressOf ed2getchainage
                currentTab = tab48
            Case "Dat47"
                findTabNum = 47
                GroupBox3.Text = GETTEXT(1016, "Templates")
                tab49 = New clsEd2Tab49(Panel1, dataStr)
                AddHandler tab49.dataEditE, AddressOf dataEdit
                AddHandler tab49.buttonclick, AddressOf ed2getchainage
                currentTab = tab49
            Case "Dat48"
                findTabNum = 48
                GroupBox3.Text = GETTEXT(1024, "Templates")
                tab50 = New clsEd2Tab50(Panel1, dataStr)
                AddHandler tab50.dataEditE, AddressOf dataEdit
                AddHandler tab50.buttonclick, AddressOf ed2getchainage
                currentTab = tab50
            Case "Dat49"
                findTabNum = 49
                GroupBox3.Text = GETTEXT(1031, "Templates")
                tab51 = New clsEd2Tab51(Panel1, dataStr)
                AddHandler tab51.dataEditE, AddressOf dataEdit
                AddHandler tab51.buttonclick, AddressOf ed2getchainage
                currentTab = tab51
            Case "Dat50"
                findTabNum = 50
                GroupBox3.Text = GETTEXT(1038, "Templates")
                tab52 = New clsEd2Tab52(Panel1, dataStr)
                AddHandler tab52.dataEditE, AddressOf dataEdit
                AddHandler tab52.buttonclick, AddressOf ed2getchainage
                currentTab = tab52
            Case "Dat51"
                findTabNum = 51
                GroupBox3.Text = "Keep Existing"
                tab53 = New clsEd2Tab53(Panel1, dataStr)
                AddHandler tab53.dataEditE, AddressOf dataEdit
                AddHandler tab53.buttonclick, AddressOf ed2getchainage
                currentTab = tab53
            Case "Dat52"
                ' "Dat52" returns 1, the same value as "Dat01", but builds clsEd2Tab1 into tab1
                ' instead of tab3. A caller that looks only at the returned number cannot tell
                ' these two commands apart; currentTab shows which editor was built.
                findTabNum = 1
                GroupBox3.Text = "Conditional Template"
                tab1 = New clsEd2Tab1(Panel1, dataStr)
                AddHandler tab1.dataEditE, AddressOf dataEdit
                AddHandler tab1.buttonclick, AddressOf ed2getchainage
                currentTab = tab1

            Case "MU53"
                ' "MU53" returns 52 and builds tab54. "Dat54" below returns 54 but builds tab56,
                ' and "Var057" returns 55 while building tab57.
                findTabNum = 52
                GroupBox3.Text = "Multi-Drain"
                tab54 = New clsEd2Tab54(Panel1, dataStr)
                AddHandler tab54.dataEditE, AddressOf dataEdit
                AddHandler tab54.buttonclick, AddressOf ed2getchainage
                currentTab = tab54
            Case "Dat54"
                findTabNum = 54
                GroupBox3.Text = "Comment"
                tab56 = New clsEd2Tab56(Panel1, dataStr)
                AddHandler tab56.dataEditE, AddressOf dataEdit
                AddHandler tab56.buttonclick, AddressOf ed2getchainage
                currentTab = tab56
            Case "Var057"
                findTabNum = 55
                GroupBox3.Text = "Set Slope to Code from Other Codes"
                tab57 = New clsEd2Tab57(Panel1, dataStr)
                AddHandler tab57.dataEditE, AddressOf dataEdit
                AddHandler tab57.buttonclick, AddressOf ed2getchainage
                currentTab = tab57

            Case "Var058"
                findTabNum = 58
                GroupBox3.Text = "Multi Set Offset To Objects"
                ' tab58 is the only editor wired to four further events, which go to
                ' getobjectDataTab58, getalignment58, highLightEntity58 and zoomEntity58.
                tab58 = New clsEd2Tab58(Panel1, dataStr)
                AddHandler tab58.dataEditE, AddressOf dataEdit
                AddHandler tab58.buttonclick, AddressOf ed2getchainage
                AddHandler tab58.getDWGData, AddressOf getobjectDataTab58
                AddHandler tab58.getalignment, AddressOf getalignment58
                AddHandler tab58.HighLightEntity, AddressOf highLightEntity58
                AddHandler tab58.ZoomEntity, AddressOf zoomEntity58
                currentTab = tab58
            Case "Var068"
                '                 <ColumnHead=" Set Offset to Object"/>
                findTabNum = 68
                GroupBox3.Text = "Intelligent Sections"
                tab68 = New clsEd2Tab68(Panel1, dataStr)
                ' Here currentTab is assigned before the handlers are attached. The order makes no
                ' difference, because both names refer to the same object.
                currentTab = tab68
                AddHandler tab68.dataEditE, AddressOf dataEdit
                AddHandler tab68.buttonclick, AddressOf ed2getchainage
            ' An unrecognised string returns 1 without creating an editor or changing the caption.
            ' currentTab is left either as the previous editor, when its fid equalled the string,
            ' or as Nothing after the reset above.
            Case Else
                findTabNum = 1

        End Select
    End Function
    ''' <summary>
    ''' Target of every dataEditE subscription in findTabNum. It takes no parameters, which Visual
    ''' Basic's relaxed delegate conversion allows with AddressOf for any event signature.
    ''' </summary>
    Sub dataEdit()
    End Sub
    ''' <summary>
    ''' Target of every buttonclick subscription, shared by all editors. Because it has no
    ''' parameters, it cannot tell which editor raised the event.
    ''' </summary>
    Sub ed2getchainage()
    End Sub
    ''' <summary>
    ''' Called from findTabNum when the incoming command differs from the current editor's fid,
    ''' before currentTab is set to Nothing.
    ''' </summary>
    Sub fixupcontrols()
    End Sub
    ''' <summary>
    ''' Receives comboEditE only from tab15, tab29 and tab35.
    ''' </summary>
    Sub comboedit()

    End Sub
    ''' <summary>
    ''' Receives buttonColour from the seven editors wired in the alignment, label, envelope and
    ''' profile cases.
    ''' </summary>
    Sub colourbutton()
    End Sub
    ''' <summary>
    ''' This sub and the three after it are attached only to tab58's extra events in the "Var058"
    ''' case.
    ''' </summary>
    Sub getalignment58()
    End Sub
    Sub getobjectDataTab58()
    End Sub
    Sub highLightEntity58()
    End Sub
    Sub zoomEntity58()
    End Sub
    ''' <summary>
    ''' Maps the selected grid row back to its settings item. This relies on LoadDesignData having
    ''' filled row n from item n.
    ''' </summary>
    Private Sub flexPanel_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexPanel.CellContentClick
        If flexPanel.CurrentCell Is Nothing Then Return
        MsgBox("TEST")
        ' Takes the row from CurrentCell rather than from the event arguments, so the item looked
        ' up is the one for the cell that currently has focus.
        Dim rowIndex As Integer = flexPanel.CurrentCell.RowIndex
        Dim theItem As IDataStore = Nothing
        ' Any failure in the lookup leads to the message and an early return. This covers a row
        ' index past the end of the list (row 3 when settings holds three items) and settings
        ' still being Nothing because LoadDesignData has not run.
        Try
            theItem = settings.Item(rowIndex)
        Catch ex As Exception
            MsgBox("Please select a valid item", , "Civil Site Design")
            Return
        End Try

        ' Reads the fID of the item found for the selected row.
        Dim fid As String = theItem.fID
    End Sub

    ''' <summary>
    ''' Nothing runs at load time, so the grid and Panel1 stay empty until LoadDesignData is called.
    ''' </summary>
    Private Sub MIROVANBfrmVisDesignDataEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
