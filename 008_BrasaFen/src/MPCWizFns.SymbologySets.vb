' Fills the symbology tables for one toolbox slot with a chosen look. The tables are module-level
' arrays indexed by the slot number. Setsymbologycolors writes fill and line colors. It first
' resets the common entries to white fills and black lines, then applies one of six palettes.
' Setupsymbologysets writes shape codes and line and fill pattern numbers for the start, finish,
' connector and milestone of summary, normal and baseline bars. It resets nothing, and its case 5
' also writes colors, so the order of the two calls decides which colors survive. Both record
' their name in FNname and pass any exception to Logerrormessage instead of raising it.
Imports System.IO.Path
Imports System.Threading.Thread

Partial Public Module MPCWizFns


    ''' <summary>
    ''' Both arguments are ByRef but only read. WhichSymbologyToolboxset is the index used for every
    ''' array write, and whichcolorset picks palette 1 to 6. Any other palette number leaves just
    ''' the reset defaults. Colors are packed by RGB as red + green*256 + blue*65536, so RGB(192,
    ''' 192, 192) gives 192 + 49152 + 12582912 = 12632256, and RGB(21, 129, 165) gives 10846485.
    ''' </summary>
    Public Sub Setsymbologycolors(ByRef WhichSymbologyToolboxset As Integer, ByRef whichcolorset As Integer)
        ' FNname is shared module state, so it holds the name of whichever routine set it last,
        ' not necessarily the one now failing.
        FNname = "setsymbologycolors"
        ' A slot number outside the bounds of any array throws at the first write and jumps to the
        ' Catch. Entries written before that point keep their new values, so a slot can be left
        ' half updated.
        Try


            ' Reset block: each palette starts from white fills and black lines, so a case only
            ' lists the entries it changes. The normal connector fill starts black, not white.
            ' BaselineSymbolFillColor, BaselineSymbolLineColor and baselinesummarysymbolfillcolor
            ' are not reset here, so they keep whatever an earlier call left unless the chosen
            ' palette or the test after the Select writes them.
            SummarySymbolFillColor(WhichSymbologyToolboxset) = RGB(255, 255, 255)
            SummarySymbolLineColor(WhichSymbologyToolboxset) = RGB(0, 0, 0)
            SummaryConnectorFillColor(WhichSymbologyToolboxset) = RGB(255, 255, 255)
            SummaryConnectorlinecolor(WhichSymbologyToolboxset) = RGB(0, 0, 0)

            baselinesummaryconnectorfillColor(WhichSymbologyToolboxset) = RGB(255, 255, 255)
            baselinesummaryconnectorlineColor(WhichSymbologyToolboxset) = RGB(0, 0, 0)

            NormalSymbolFillColor(WhichSymbologyToolboxset) = RGB(255, 255, 255)
            NormalSymbolLineColor(WhichSymbologyToolboxset) = RGB(0, 0, 0)
            NormalConnectorFillColor(WhichSymbologyToolboxset) = RGB(0, 0, 0)
            NormalConnectorLineColor(WhichSymbologyToolboxset) = RGB(0, 0, 0)

            BaselineConnectorFillColor(WhichSymbologyToolboxset) = RGB(255, 255, 255)
            BaselineConnectorLineColor(WhichSymbologyToolboxset) = RGB(0, 0, 0)
            ' Case Is = n matches exactly the value n, the same as Case n.
            Select Case whichcolorset
                ' Palette 1 turns the summary symbol fill, summary connector fill and normal
                ' symbol fill to gray (192 on each channel) and the baseline connector fill to
                ' black. Its other writes repeat the reset values.
                Case Is = 1 'black and white
                    SummarySymbolFillColor(WhichSymbologyToolboxset) = RGB(192, 192, 192)
                    SummaryConnectorFillColor(WhichSymbologyToolboxset) = RGB(192, 192, 192)

                    baselinesummaryconnectorfillColor(WhichSymbologyToolboxset) = RGB(255, 255, 255)
                    baselinesummaryconnectorlineColor(WhichSymbologyToolboxset) = RGB(0, 0, 0)

                    BaselineConnectorFillColor(WhichSymbologyToolboxset) = RGB(0, 0, 0)

                    NormalSymbolFillColor(WhichSymbologyToolboxset) = RGB(192, 192, 192)

                    NormalConnectorFillColor(WhichSymbologyToolboxset) = RGB(0, 0, 0)

                ' Palette 2 gives every summary symbol and summary connector entry one blue, both
                ' baseline connectors one yellow, and the normal symbol a lighter blue fill. The
                ' normal symbol line and normal connector line stay black from the reset.
                Case Is = 2 'white and blues
                    SummarySymbolFillColor(WhichSymbologyToolboxset) = RGB(21, 129, 165)
                    SummarySymbolLineColor(WhichSymbologyToolboxset) = RGB(21, 129, 165)
                    SummaryConnectorFillColor(WhichSymbologyToolboxset) = RGB(21, 129, 165)

                    SummaryConnectorlinecolor(WhichSymbologyToolboxset) = RGB(21, 129, 165)

                    baselinesummaryconnectorfillColor(WhichSymbologyToolboxset) = RGB(241, 226, 131)
                    baselinesummaryconnectorlineColor(WhichSymbologyToolboxset) = RGB(241, 226, 131)

                    NormalSymbolFillColor(WhichSymbologyToolboxset) = RGB(153, 194, 214)
                    NormalConnectorFillColor(WhichSymbologyToolboxset) = RGB(21, 129, 165)

                    BaselineConnectorFillColor(WhichSymbologyToolboxset) = RGB(241, 226, 131)
                    BaselineConnectorLineColor(WhichSymbologyToolboxset) = RGB(241, 226, 131)
                ' Palette 3 mixes yellow symbol fills with blue connectors. It is the first
                ' palette here to write BaselineSymbolFillColor, which the reset does not cover.
                ' Line colors other than the normal connector line stay black.
                Case Is = 3 'blue and yellow
                    SummaryConnectorFillColor(WhichSymbologyToolboxset) = RGB(153, 204, 255)
                    SummarySymbolFillColor(WhichSymbologyToolboxset) = RGB(255, 255, 128)

                    NormalConnectorLineColor(WhichSymbologyToolboxset) = RGB(153, 204, 255)
                    NormalConnectorFillColor(WhichSymbologyToolboxset) = RGB(0, 0, 128)
                    baselinesummaryconnectorfillColor(WhichSymbologyToolboxset) = RGB(51, 102, 153)
                    ' For slot 3 this value does not last, because the test after the Select turns
                    ' it white.
                    BaselineSymbolFillColor(WhichSymbologyToolboxset) = RGB(153, 194, 214)

                    BaselineConnectorFillColor(WhichSymbologyToolboxset) = RGB(51, 102, 153)
                    NormalSymbolFillColor(WhichSymbologyToolboxset) = RGB(255, 255, 128)

                ' Palette 4 is the only palette that writes baselinesummarysymbolfillcolor. Its
                ' baseline summary connector fill reuses the blue from palette 3.
                Case Is = 4 'brick
                    SummaryConnectorFillColor(WhichSymbologyToolboxset) = RGB(0, 0, 0)
                    SummarySymbolFillColor(WhichSymbologyToolboxset) = RGB(158, 54, 2)

                    NormalConnectorFillColor(WhichSymbologyToolboxset) = RGB(158, 54, 2)
                    baselinesummaryconnectorfillColor(WhichSymbologyToolboxset) = RGB(51, 102, 153)
                    BaselineSymbolFillColor(WhichSymbologyToolboxset) = RGB(0, 0, 0)
                    baselinesummarysymbolfillcolor(WhichSymbologyToolboxset) = RGB(253, 198, 164)
                    BaselineConnectorFillColor(WhichSymbologyToolboxset) = RGB(158, 54, 2)

                    NormalSymbolFillColor(WhichSymbologyToolboxset) = RGB(204, 102, 51)

                ' Palette 5 writes every entry of the reset block plus both baseline symbol
                ' colors. It uses navy for summary and normal lines and pale blue for baseline
                ' items and the normal symbol fill, so none of the reset values remain. If
                ' Setupsymbologysets case 5 runs afterwards, it replaces four of these fills and
                ' the baseline symbol fill with black or white.
                Case Is = 5 'navyblue
                    SummaryConnectorlinecolor(WhichSymbologyToolboxset) = RGB(0, 0, 128)
                    SummaryConnectorFillColor(WhichSymbologyToolboxset) = RGB(0, 0, 128)
                    baselinesummaryconnectorlineColor(WhichSymbologyToolboxset) = RGB(153, 194, 214)
                    baselinesummaryconnectorfillColor(WhichSymbologyToolboxset) = RGB(153, 194, 214)
                    SummarySymbolFillColor(WhichSymbologyToolboxset) = RGB(0, 0, 128)
                    SummarySymbolLineColor(WhichSymbologyToolboxset) = RGB(0, 0, 128)
                    BaselineSymbolFillColor(WhichSymbologyToolboxset) = RGB(153, 194, 214)
                    BaselineSymbolLineColor(WhichSymbologyToolboxset) = RGB(153, 194, 214)
                    BaselineConnectorFillColor(WhichSymbologyToolboxset) = RGB(153, 194, 214)
                    BaselineConnectorLineColor(WhichSymbologyToolboxset) = RGB(153, 194, 214)
                    NormalSymbolFillColor(WhichSymbologyToolboxset) = RGB(153, 194, 214)
                    NormalSymbolLineColor(WhichSymbologyToolboxset) = RGB(0, 0, 128)
                    NormalConnectorLineColor(WhichSymbologyToolboxset) = RGB(0, 0, 128)
                    NormalConnectorFillColor(WhichSymbologyToolboxset) = RGB(0, 0, 128)
                ' Palette 6 uses a dark brown for lines and summary and baseline symbols, a
                ' lighter brown for the normal symbol and summary connector fills, and a cream
                ' fill on both baseline connectors.
                Case Is = 6 ' brown
                    SummarySymbolFillColor(WhichSymbologyToolboxset) = RGB(112, 68, 20)
                    SummarySymbolLineColor(WhichSymbologyToolboxset) = RGB(112, 68, 20)
                    SummaryConnectorFillColor(WhichSymbologyToolboxset) = RGB(171, 119, 12)

                    baselinesummaryconnectorfillColor(WhichSymbologyToolboxset) = RGB(250, 237, 192)
                    baselinesummaryconnectorlineColor(WhichSymbologyToolboxset) = RGB(112, 68, 20)

                    BaselineConnectorFillColor(WhichSymbologyToolboxset) = RGB(250, 237, 192)
                    BaselineConnectorLineColor(WhichSymbologyToolboxset) = RGB(112, 68, 20)

                    NormalSymbolFillColor(WhichSymbologyToolboxset) = RGB(171, 119, 12)

                    NormalSymbolLineColor(WhichSymbologyToolboxset) = RGB(112, 68, 20)

                    BaselineSymbolFillColor(WhichSymbologyToolboxset) = RGB(112, 68, 20)
                    BaselineSymbolLineColor(WhichSymbologyToolboxset) = RGB(112, 68, 20)

            End Select
            If WhichSymbologyToolboxset = 3 Then BaselineSymbolFillColor(WhichSymbologyToolboxset) = RGB(255, 255, 255)
        Catch ex As Exception
            ' Only the fixed code "E1" and the routine name are logged; the exception itself is
            ' not passed on. The error is not rethrown, so the caller carries on with whatever was
            ' written before the failure.
            Logerrormessage("E1", "setsymbologycolors")

        End Try
    End Sub
    ''' <summary>
    ''' Writes integer shape codes, and in some cases line or fill pattern numbers, into arrays at
    ''' index WhichSymbologyToolboxset. The set is chosen by whichmainsymbologyset from 1 to 15, and
    ''' any other value changes nothing. Nothing is reset first, so entries a case does not write
    ''' keep earlier values. For example, case 3 sets BaselineConnectorLinePattern to 2, and a later
    ''' call with case 1 leaves that 2 in place. Patterns are written only by cases 3, 4, 6 and 8 to
    ''' 12.
    ''' </summary>
    Public Sub Setupsymbologysets(ByRef WhichSymbologyToolboxset As Integer, ByRef whichmainsymbologyset As Integer)
        FNname = "setupsymbologysets"


        ' As in the color routine, a bad slot index stops the case part way and is only logged.
        Try

            Select Case whichmainsymbologyset
                ' Set 1 gives the summary bar different start and finish shapes (40 and 41), a
                ' pair cases 9 and 10 reuse. Normal start, finish and milestone share code 48, and
                ' the matching baseline entries share 47.
                Case Is = 1 'black and white
                    SummaryStartShape(WhichSymbologyToolboxset) = 40
                    Summaryfinishshape(WhichSymbologyToolboxset) = 41
                    SummaryConnectorShape(WhichSymbologyToolboxset) = 20


                    ' The line break inside the parentheses is only a continuation; this is still
                    ' one assignment.
                    BaselineSummaryStartShape(
                                              WhichSymbologyToolboxset) = 118
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 118
                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 11

                    NormalStartShape(WhichSymbologyToolboxset) = 48
                    NormalFinishShape(WhichSymbologyToolboxset) = 48
                    NormalConnectorShape(WhichSymbologyToolboxset) = 20
                    NormalmilestoneShape(WhichSymbologyToolboxset) = 48
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 47
                    BaselineStartShape(
                                       WhichSymbologyToolboxset) = 47
                    BaselineFinishShape(WhichSymbologyToolboxset) = 47
                    BaselineConnectorShape(WhichSymbologyToolboxset) = 10

                ' Set 2 gives normal and summary bars the same start, finish and connector codes
                ' (2, 1 and 5). Baseline and baseline summary ends both use 118.
                Case Is = 2 'white and blues 
                    SummaryStartShape(WhichSymbologyToolboxset) = 2
                    Summaryfinishshape(WhichSymbologyToolboxset) = 1
                    SummaryConnectorShape(WhichSymbologyToolboxset) = 5

                    BaselineSummaryStartShape(
                                            WhichSymbologyToolboxset) = 118
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 118
                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 10

                    NormalmilestoneShape(WhichSymbologyToolboxset) = 49
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 50
                    NormalStartShape(WhichSymbologyToolboxset) = 2
                    NormalFinishShape(WhichSymbologyToolboxset) = 1
                    NormalConnectorShape(WhichSymbologyToolboxset) = 5

                    BaselineStartShape(WhichSymbologyToolboxset) = 118
                    BaselineFinishShape(WhichSymbologyToolboxset) = 118
                    BaselineConnectorShape(WhichSymbologyToolboxset) = 11
                ' Set 3 is the only case that writes 2 to BaselineConnectorLinePattern, and it
                ' writes no other pattern.
                Case Is = 3 'blue and yellow
                    SummaryStartShape(WhichSymbologyToolboxset) = 1
                    Summaryfinishshape(WhichSymbologyToolboxset) = 1
                    SummaryConnectorShape(WhichSymbologyToolboxset) = 20

                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 10

                    BaselineSummaryStartShape(
                                             WhichSymbologyToolboxset) = 118
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 118

                    NormalmilestoneShape(WhichSymbologyToolboxset) = 49
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 50


                    NormalStartShape(WhichSymbologyToolboxset) = 1
                    NormalFinishShape(WhichSymbologyToolboxset) = 1
                    NormalConnectorShape(WhichSymbologyToolboxset) = 19

                    BaselineStartShape(WhichSymbologyToolboxset) = 29
                    BaselineFinishShape(WhichSymbologyToolboxset) = 29
                    BaselineConnectorShape(WhichSymbologyToolboxset) = 27


                    BaselineConnectorLinePattern(WhichSymbologyToolboxset) = 2

                ' Set 4 writes line pattern 5 to both the baseline summary connector and the
                ' baseline connector. Those two connectors also share shape 33 and end shape 28,
                ' so they look the same.
                Case Is = 4 'brick
                    SummaryStartShape(WhichSymbologyToolboxset) = 17
                    Summaryfinishshape(WhichSymbologyToolboxset) = 17
                    SummaryConnectorShape(WhichSymbologyToolboxset) = 7


                    BaselineSummaryStartShape(
                                            WhichSymbologyToolboxset) = 28
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 28
                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 33
                    BaselinesummaryConnectorLinePattern(WhichSymbologyToolboxset) = 5
                    BaselineConnectorLinePattern(WhichSymbologyToolboxset) = 5

                    NormalmilestoneShape(WhichSymbologyToolboxset) = 29
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 51

                    NormalStartShape(WhichSymbologyToolboxset) = 47
                    NormalFinishShape(WhichSymbologyToolboxset) = 48
                    NormalConnectorShape(WhichSymbologyToolboxset) = 8


                    BaselineStartShape(WhichSymbologyToolboxset) = 28
                    BaselineFinishShape(WhichSymbologyToolboxset) = 28
                    BaselineConnectorShape(WhichSymbologyToolboxset) = 33

                ' Set 5 is the only case here that also writes colors. It sets the summary and
                ' normal connector fills black and the baseline summary connector, baseline
                ' connector and baseline symbol fills white. Setsymbologycolors resets four of
                ' these at its start, so calling it after this routine replaces them. Only
                ' BaselineSymbolFillColor is kept, unless that routine's palette or its slot 3
                ' test writes it too.
                Case Is = 5 'navyblue
                    SummaryStartShape(WhichSymbologyToolboxset) = 126
                    Summaryfinishshape(WhichSymbologyToolboxset) = 126
                    SummaryConnectorShape(WhichSymbologyToolboxset) = 7
                    SummaryConnectorFillColor(WhichSymbologyToolboxset) = RGB(0, 0, 0)
                    BaselineSummaryStartShape(WhichSymbologyToolboxset) = 125
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 125
                    baselinesummaryconnectorfillColor(WhichSymbologyToolboxset) = RGB(255, 255, 255)
                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 48


                    NormalmilestoneShape(WhichSymbologyToolboxset) = 126
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 125
                    NormalConnectorFillColor(WhichSymbologyToolboxset) = RGB(0, 0, 0)

                    NormalStartShape(WhichSymbologyToolboxset) = 126
                    NormalFinishShape(WhichSymbologyToolboxset) = 126
                    NormalConnectorShape(WhichSymbologyToolboxset) = 7

                    BaselineStartShape(WhichSymbologyToolboxset) = 125
                    BaselineFinishShape(WhichSymbologyToolboxset) = 125
                    BaselineConnectorShape(WhichSymbologyToolboxset) = 48

                    BaselineConnectorFillColor(WhichSymbologyToolboxset) = RGB(255, 255, 255)
                    BaselineSymbolFillColor(WhichSymbologyToolboxset) = RGB(255, 255, 255)


                ' Set 6 is the only case that writes SummaryConnectorFillPattern, here 5. Normal
                ' ends use 105 and baseline ends 106.
                Case Is = 6 'brown
                    SummaryStartShape(WhichSymbologyToolboxset) = 105
                    Summaryfinishshape(WhichSymbologyToolboxset) = 105

                    BaselineSummaryStartShape(WhichSymbologyToolboxset) = 106
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 106


                    NormalmilestoneShape(WhichSymbologyToolboxset) = 3
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 5

                    NormalStartShape(WhichSymbologyToolboxset) = 105
                    NormalFinishShape(WhichSymbologyToolboxset) = 105

                    BaselineStartShape(WhichSymbologyToolboxset) = 106
                    BaselineFinishShape(WhichSymbologyToolboxset) = 106

                    SummaryConnectorShape(WhichSymbologyToolboxset) = 20
                    ' This pattern is not cleared by the other cases, so it stays on this slot
                    ' after switching away from set 6.
                    SummaryConnectorFillPattern(WhichSymbologyToolboxset) = 5

                    NormalConnectorShape(WhichSymbologyToolboxset) = 20

                    BaselineConnectorShape(WhichSymbologyToolboxset) = 10
                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 10

                ' Set 7 uses 48 for normal ends and milestone and 47 for baseline ones, as set 1
                ' does. It differs in the summary ends (46) and the connectors. Its only pattern
                ' is 10 on the baseline summary connector line.
                Case Is = 7 'gray black
                    SummaryStartShape(WhichSymbologyToolboxset) = 46
                    Summaryfinishshape(WhichSymbologyToolboxset) = 46

                    BaselineSummaryStartShape(WhichSymbologyToolboxset) = 28
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 28


                    NormalmilestoneShape(WhichSymbologyToolboxset) = 48
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 47

                    NormalStartShape(WhichSymbologyToolboxset) = 48
                    NormalFinishShape(WhichSymbologyToolboxset) = 48

                    BaselineStartShape(WhichSymbologyToolboxset) = 47
                    BaselineFinishShape(WhichSymbologyToolboxset) = 47

                    SummaryConnectorShape(WhichSymbologyToolboxset) = 20
                    NormalConnectorShape(WhichSymbologyToolboxset) = 8

                    BaselineConnectorShape(WhichSymbologyToolboxset) = 7
                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 9

                    BaselinesummaryConnectorLinePattern(WhichSymbologyToolboxset) = 10

                ' Case 8 without Is matches the same way as Case Is = 8.
                Case 8 'orange black
                    ' Set 8 shares code 26 across summary and normal ends and 28 across both
                    ' baseline end kinds. Connector 14 is shared by summary and normal, and 9 by
                    ' both baseline connectors.
                    SummaryStartShape(WhichSymbologyToolboxset) = 26
                    Summaryfinishshape(WhichSymbologyToolboxset) = 26

                    BaselineSummaryStartShape(WhichSymbologyToolboxset) = 28
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 28


                    NormalmilestoneShape(WhichSymbologyToolboxset) = 12
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 13
                    NormalStartShape(WhichSymbologyToolboxset) = 26
                    NormalFinishShape(WhichSymbologyToolboxset) = 26

                    BaselineStartShape(WhichSymbologyToolboxset) = 28
                    BaselineFinishShape(WhichSymbologyToolboxset) = 28

                    SummaryConnectorShape(WhichSymbologyToolboxset) = 14
                    NormalConnectorShape(WhichSymbologyToolboxset) = 14

                    BaselineConnectorShape(WhichSymbologyToolboxset) = 9
                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 9

                    BaselineConnectorLinePattern(WhichSymbologyToolboxset) = 4

                ' Sets 9 and 10 share the summary pair 40/41, baseline ends 28 and baseline
                ' connector line pattern 27. They differ in normal ends, milestones and connector
                ' shapes.
                Case 9 'green black - solid dot
                    SummaryStartShape(WhichSymbologyToolboxset) = 40
                    Summaryfinishshape(WhichSymbologyToolboxset) = 41

                    BaselineSummaryStartShape(WhichSymbologyToolboxset) = 28
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 28
                    NormalmilestoneShape(WhichSymbologyToolboxset) = 45
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 46
                    NormalStartShape(WhichSymbologyToolboxset) = 26
                    NormalFinishShape(WhichSymbologyToolboxset) = 26

                    BaselineStartShape(WhichSymbologyToolboxset) = 28
                    BaselineFinishShape(WhichSymbologyToolboxset) = 28

                    SummaryConnectorShape(WhichSymbologyToolboxset) = 20
                    NormalConnectorShape(WhichSymbologyToolboxset) = 13

                    BaselineConnectorShape(WhichSymbologyToolboxset) = 33
                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 33
                    BaselineConnectorLinePattern(WhichSymbologyToolboxset) = 27

                ' Set 10 is the only case that writes BaselinesummaryConnectorFillPattern, here 4.
                Case 10 'green black - dot
                    SummaryStartShape(
                                       WhichSymbologyToolboxset) = 40
                    Summaryfinishshape(WhichSymbologyToolboxset) = 41

                    SummaryConnectorShape(WhichSymbologyToolboxset) = 20

                    NormalStartShape(WhichSymbologyToolboxset) = 28
                    NormalFinishShape(WhichSymbologyToolboxset) = 28
                    NormalConnectorShape(WhichSymbologyToolboxset) = 20

                    BaselineSummaryStartShape(WhichSymbologyToolboxset) = 28
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 28
                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 10
                    BaselinesummaryConnectorFillPattern(WhichSymbologyToolboxset) = 4
                    NormalmilestoneShape(WhichSymbologyToolboxset) = 38
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 39
                    BaselineStartShape(WhichSymbologyToolboxset) = 28
                    BaselineFinishShape(WhichSymbologyToolboxset) = 28

                    BaselineConnectorLinePattern(WhichSymbologyToolboxset) = 27
                    BaselineConnectorShape(WhichSymbologyToolboxset) = 10


                ' Set 11 uses different summary start and finish shapes (44 and 43). It writes
                ' line pattern 6 to both baseline connectors, with connector shape 9 on each.
                Case Is = 11 'summary pentagons - start/finish normals connector 5
                    SummaryStartShape(WhichSymbologyToolboxset) = 44
                    Summaryfinishshape(WhichSymbologyToolboxset) = 43
                    SummaryConnectorShape(WhichSymbologyToolboxset) = 5

                    NormalStartShape(WhichSymbologyToolboxset) = 31
                    NormalFinishShape(WhichSymbologyToolboxset) = 31
                    NormalConnectorShape(WhichSymbologyToolboxset) = 5

                    BaselineSummaryStartShape(WhichSymbologyToolboxset) = 118
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 118

                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 9
                    BaselinesummaryConnectorLinePattern(WhichSymbologyToolboxset) = 6
                    NormalmilestoneShape(WhichSymbologyToolboxset) = 29
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 51
                    BaselineStartShape(WhichSymbologyToolboxset) = 118
                    BaselineFinishShape(WhichSymbologyToolboxset) = 118

                    BaselineConnectorLinePattern(WhichSymbologyToolboxset) = 6
                    BaselineConnectorShape(WhichSymbologyToolboxset) = 9


                ' Set 12 is the only case that writes NormalConnectorLinePattern, here 4. It gives
                ' normal and baseline ends distinct codes (107 and 108) and reuses set 2's summary
                ' start/finish pair 2/1.
                Case Is = 12 'blue bars = normal, gray bars = baseline
                    SummaryStartShape(WhichSymbologyToolboxset) = 2
                    Summaryfinishshape(WhichSymbologyToolboxset) = 1
                    SummaryConnectorShape(WhichSymbologyToolboxset) = 20

                    NormalStartShape(WhichSymbologyToolboxset) = 107
                    NormalFinishShape(WhichSymbologyToolboxset) = 107
                    NormalConnectorShape(WhichSymbologyToolboxset) = 1
                    NormalConnectorLinePattern(WhichSymbologyToolboxset) = 4

                    BaselineSummaryStartShape(WhichSymbologyToolboxset) = 118
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 118

                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 9
                    BaselinesummaryConnectorLinePattern(WhichSymbologyToolboxset) = 27
                    NormalmilestoneShape(WhichSymbologyToolboxset) = 2
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 1
                    BaselineStartShape(WhichSymbologyToolboxset) = 108
                    BaselineFinishShape(WhichSymbologyToolboxset) = 108

                    BaselineConnectorLinePattern(WhichSymbologyToolboxset) = 4
                    BaselineConnectorShape(WhichSymbologyToolboxset) = 9

                ' Set 13 swaps the codes sets 1 and 7 use: normal ends get 47 and baseline ends
                ' 48, while the milestones stay 48 and 47.
                Case Is = 13 'Diamonds with quarter boxes
                    SummaryStartShape(WhichSymbologyToolboxset) = 27
                    Summaryfinishshape(WhichSymbologyToolboxset) = 27

                    SummaryConnectorShape(WhichSymbologyToolboxset) = 8
                    BaselineSummaryStartShape(WhichSymbologyToolboxset) = 28
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 28

                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 37

                    NormalmilestoneShape(WhichSymbologyToolboxset) = 48
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 47

                    NormalStartShape(WhichSymbologyToolboxset) = 47
                    NormalFinishShape(WhichSymbologyToolboxset) = 47

                    NormalConnectorShape(WhichSymbologyToolboxset) = 10

                    BaselineStartShape(WhichSymbologyToolboxset) = 48
                    BaselineFinishShape(WhichSymbologyToolboxset) = 48

                    BaselineConnectorShape(WhichSymbologyToolboxset) = 20

                ' Sets 14 and 15 write identical values to the same entries, so choosing either
                ' gives the same tables.
                Case Is = 14 'ovals
                    SummaryStartShape(WhichSymbologyToolboxset) = 28
                    Summaryfinishshape(WhichSymbologyToolboxset) = 28

                    SummaryConnectorShape(WhichSymbologyToolboxset) = 7
                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 35
                    BaselineSummaryStartShape(WhichSymbologyToolboxset) = 28
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 28

                    NormalmilestoneShape(WhichSymbologyToolboxset) = 5
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 42
                    NormalStartShape(WhichSymbologyToolboxset) = 28
                    NormalFinishShape(WhichSymbologyToolboxset) = 28

                    NormalConnectorShape(WhichSymbologyToolboxset) = 34

                    BaselineStartShape(WhichSymbologyToolboxset) = 28
                    BaselineFinishShape(WhichSymbologyToolboxset) = 28

                    BaselineConnectorShape(WhichSymbologyToolboxset) = 19
                Case Is = 15 'ovals

                    SummaryStartShape(WhichSymbologyToolboxset) = 28
                    Summaryfinishshape(WhichSymbologyToolboxset) = 28

                    SummaryConnectorShape(WhichSymbologyToolboxset) = 7
                    BaselinesummaryConnectorShape(WhichSymbologyToolboxset) = 35
                    BaselineSummaryStartShape(WhichSymbologyToolboxset) = 28
                    Baselinesummaryfinishshape(WhichSymbologyToolboxset) = 28
                    NormalmilestoneShape(WhichSymbologyToolboxset) = 5
                    BaselinemilestoneShape(WhichSymbologyToolboxset) = 42
                    NormalStartShape(WhichSymbologyToolboxset) = 28
                    NormalFinishShape(WhichSymbologyToolboxset) = 28

                    NormalConnectorShape(WhichSymbologyToolboxset) = 34

                    BaselineStartShape(WhichSymbologyToolboxset) = 28
                    BaselineFinishShape(WhichSymbologyToolboxset) = 28

                    BaselineConnectorShape(WhichSymbologyToolboxset) = 19

            End Select
        Catch ex As Exception
            ' The message names this routine directly, so it stays correct even if FNname has
            ' since been changed elsewhere; no exception details are passed.
            Logerrormessage("E1", "setupsymbologysets")

        End Try
    End Sub

End Module
