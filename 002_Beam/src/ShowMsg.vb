''' <summary>
''' Groups shared helpers, one per input page or panel, and each one builds a new FormSet.ShowMsg
''' bound to the panel it is given, then passes it a fixed array of text lines through AddMsg. No
''' field or other state is kept between calls, so the helpers can be called in any order and more
''' than once, and every call creates a fresh message object.
''' </summary>
Public Class ShowMsg
    ''' <summary>
    ''' Shows the segment-division note on PanelA only when the global g_eUserLang equals
    ''' UserLang.English; for any other language the sub returns without creating anything, so the
    ''' panel is left as it was.
    ''' </summary>
    Public Shared Sub ShowPage1MsgA(ByVal PanelA As Panel)
        If g_eUserLang = UserLang.English Then
            ' The new object is not kept in any variable; the With block only holds it long enough
            ' to call AddMsg on it.
            With New FormSet.ShowMsg(PanelA, False, 15)
                ' The note is supplied as an array of short strings in reading order, each joined
                ' with a line continuation; change the wording by editing or adding elements in
                ' this array.
                .AddMsg({"The beam will be automatically divided into", _
                         "segments consisting of a number of design sections", _
                         "whereby each section is a failure plane to be designed", _
                         "according to the effective length and percentage", _
                         "or the number of antivibration mounting holes with", _
                          "or use pretensioned bolts in case of non-bearing joints"})
            End With
        End If
    End Sub
    ''' <summary>
    ''' Applies the same English-only rule as ShowPage1MsgA, written here as an early Exit Sub
    ''' instead of a nested If; both forms give the same result for non-English users.
    ''' </summary>
    Public Shared Sub ShowPage1MsgB(ByVal PanelA As Panel)
        If g_eUserLang <> UserLang.English Then Exit Sub
        With New FormSet.ShowMsg(PanelA, False, 15)
            .AddMsg({"The beam can have a variable cross-section depth", _
                     "If the width of the top and bottom flanges are", _
                     "not the same, then the shear lag effect will", _
                     "be considered to get the effective section area", _
                     "Assuming Ae is equal to the smallest area of section"})
        End With
    End Sub
    ''' <summary>
    ''' Unlike the other Page1 notes, this one has no language check, so it appears for every value
    ''' of g_eUserLang. It also passes 20 instead of 15 as the last constructor argument.
    ''' </summary>
    Public Shared Sub ShowPage1MsgC(ByVal PanelA As Panel)
        With New FormSet.ShowMsg(PanelA, False, 20)
            .AddMsg({"Rotation is allowed about major", _
                     "XX or minor YY axis. Factor 0.7 is adapting", _
                     "to assume value equal 1.0 if the second order effect", _
                     "will be neglected"})
        End With
    End Sub
    ''' <summary>
    ''' Section-type note for English users only; for other languages the early Exit Sub skips
    ''' creating the message object.
    ''' </summary>
    Public Shared Sub ShowPage1MsgD(ByVal PanelA As Panel)
        If g_eUserLang <> UserLang.English Then Exit Sub
        With New FormSet.ShowMsg(PanelA, False, 15)
            .AddMsg({"The beam may be a rolled profile, built up section", _
                     "of channel, angle, tee or flat plate with optional permitted", _
                     "Connection to steel falt plate by means of stiffened X or box", _
                     "angels joint, moreover it can be a compound section of composite", _
                     "action with a concrete slab but without any relative movement permitted", _
                     "between them"})
        End With
    End Sub
    ''' <summary>
    ''' Load-entry note, shown only when g_eUserLang is English, using the nested If form of the
    ''' language check.
    ''' </summary>
    Public Shared Sub ShowPage1Msg0(ByVal PanelA As Panel)
        If g_eUserLang = UserLang.English Then
            With New FormSet.ShowMsg(PanelA, False, 15)
                .AddMsg({"Enter the loads acting on each spacing segments on the beam,", _
                         "whether transverse load, bending moment about XX or YY major and", _
                         "minor axis, axial load, and torsion, the load at segment point damns", _
                         "from one segment to another and the beam is automatically subdivided", _
                         "into number of segments with the ends of each segments being the section", _
                         "to be designed based on the specified effective length factor for each", _
                         "segment"})
            End With
        End If
    End Sub
    ''' <summary>
    ''' Shown for all languages because there is no g_eUserLang check; it follows the same
    ''' constructor pattern as the Page1 notes.
    ''' </summary>
    Public Shared Sub ShowPage2Msg(ByVal PanelA As Panel)
        With New FormSet.ShowMsg(PanelA, False, 15)
            .AddMsg({"Select the UDL page and insert the required uniform loads", _
                     "having  different directions, positions and Limits, also,", _
                     "the torsion of UDL from the cantilever extension"})
        End With
    End Sub
    ''' <summary>
    ''' Transverse-load page note, shown for every language; its four strings go to AddMsg in the
    ''' order listed.
    ''' </summary>
    Public Shared Sub ShowPage3Msg(ByVal PanelA As Panel)
        With New FormSet.ShowMsg(PanelA, False, 15)
            .AddMsg({"Select the Transverse Load page and insert the transverse load,", _
                     "Longitudinal moment or axial load, also torsion moment required.", _
                     "In case of UDL, the load must be perpendicular to the axis of the beam,", _
                     "while transverse point loads can have incline axis."})
        End With
    End Sub

    ''' <summary>
    ''' Restraint and second-order page note, with no language check; the SBD and SBC lines appear
    ''' exactly as they are written in the array.
    ''' </summary>
    Public Shared Sub ShowPage4Msg(ByVal PanelA As Panel)
        With New FormSet.ShowMsg(PanelA, False, 15)
            .AddMsg({"Select first/second order page and input lateral/torsion", _
                     "restrained,minor/major axis second order effects.", _
                     "SBD is to design with optimum section based on slenderness,", _
                     "SBC is to design with single section to check acceptable slenderness."})
        End With
    End Sub

    ''' <summary>
    ''' Beam-section page note, shown for every language.
    ''' </summary>
    Public Shared Sub ShowPage5Msg(ByVal PanelA As Panel)
        With New FormSet.ShowMsg(PanelA, False, 15)
            .AddMsg({"Select the beam section page to express the length of segments.", _
                     "Access the section by clicking right mouse button.", _
                     "Choose steel grade, material type and define width and thickness ", _
                     "of cover plate if used."})
        End With
    End Sub
    ''' <summary>
    ''' Passes 11 as the last constructor argument. The size, table, deck, web and segment notes
    ''' below do the same, while the page notes above use 15 or 20.
    ''' </summary>
    Public Shared Sub ShowSizeMsg(ByVal PanelA As Panel)
        With New FormSet.ShowMsg(PanelA, False, 11)
            .AddMsg({"Select the Section Group and Type.", _
                     "Adopt a suitable structural size.", _
                     "No need to enter the parameters of", _
                     "profile in case of rolled British size"})
        End With
    End Sub

    ''' <summary>
    ''' Note for the manufactured-section table, shown only to English users.
    ''' </summary>
    Public Shared Sub ShowOutSecMsg(ByVal PanelA As Panel)
        If g_eUserLang = UserLang.English Then
            With New FormSet.ShowMsg(PanelA, False, 11)
                .AddMsg({"The table cover the manufactured section list", _
                         "without INPUT option.", _
                         "You just FIND the appropriate profile", _
                         "before Applying beam algorithm."})
            End With
        End If
    End Sub

    ''' <summary>
    ''' Note for the editable properties grid, shown only to English users.
    ''' </summary>
    Public Shared Sub ShowGridMsg(ByVal PanelA As Panel)
        If g_eUserLang = UserLang.English Then
            With New FormSet.ShowMsg(PanelA, False, 11)
                .AddMsg({"The table enable you to modify", _
                         "its section properties", _
                         "which is not listed in the popup menu", _
                         "Of steel section."})
            End With
        End If
    End Sub

    ''' <summary>
    ''' Has no language check. Its text differs from ShowLowDeckMsg only in the third line, so a
    ''' change to the shared lines has to be made in both subs to keep them consistent.
    ''' </summary>
    Public Shared Sub ShowTopDeckMsg(ByVal PanelA As Panel)
        With New FormSet.ShowMsg(PanelA, False, 11)
            .AddMsg({"The lateral restraint format that", _
                     "consider the side where the deck", _
                     "exist then the deck thickness", _
                     "and the spacing between the joist"})
        End With
    End Sub
    ''' <summary>
    ''' Counterpart of ShowTopDeckMsg, also shown for every language, with the same argument values
    ''' and the same first, second and fourth lines.
    ''' </summary>
    Public Shared Sub ShowLowDeckMsg(ByVal PanelA As Panel)
        With New FormSet.ShowMsg(PanelA, False, 11)
            .AddMsg({"The lateral restraint format that", _
                     "consider the side where the deck", _
                     "don't exist then the deck thickness", _
                     "and the spacing between the joist"})
        End With
    End Sub
    ''' <summary>
    ''' Web-restraint note, shown only when g_eUserLang is English, using the nested If form.
    ''' </summary>
    Public Shared Sub ShowWebMsg(ByVal PanelA As Panel)
        If g_eUserLang = UserLang.English Then
            With New FormSet.ShowMsg(PanelA, False, 11)
                .AddMsg({"If the webs are not restrained by", _
                         "concrete, brickwork or not prevented", _
                         "against relative between the layers", _
                         "then the shear lag effect is considered", _
                         "when calculating the effective area of web"})
            End With
        End If
    End Sub
    ''' <summary>
    ''' Load-point note for segments, shown for every language; it follows the same single-call
    ''' pattern as the other helpers.
    ''' </summary>
    Public Shared Sub ShowSegMsg(ByVal PanelA As Panel)
        With New FormSet.ShowMsg(PanelA, False, 11)
            .AddMsg({"Choose the load point", _
                     "that is its center lies on ", _
                     "the focal point of a segment", _
                     "Or an end of segment "})
        End With
    End Sub

End Class
