' Stand-in for MS Project's Task and Assignment objects (see MSProject.vb). Each field is an Object,
' as the code reads it: dates that are not set read "NA", text "", numbers 0, flags False.
' MspdiFile fills the fields from an MS Project XML (MSPDI) file by name and saves them back.
Public Class Task
    Inherits FieldHolder
    Public Property ACWP As Object = 0
    Public Property ActualCost As Object = 0
    Public Property ActualDuration As Object = 0
    Public Property ActualFinish As Object = "NA"
    Public Property ActualOvertimeCost As Object = 0
    Public Property ActualOvertimeWork As Object = 0
    Public Property ActualStart As Object = "NA"
    Public Property ActualWork As Object = 0
    Public Property BCWP As Object = 0
    Public Property BCWS As Object = 0
    Public Property Baseline10Cost As Object = 0
    Public Property Baseline10Duration As Object = 0
    Public Property Baseline10Finish As Object = "NA"
    Public Property Baseline10Start As Object = "NA"
    Public Property Baseline10Work As Object = 0
    Public Property Baseline1Cost As Object = 0
    Public Property Baseline1Duration As Object = 0
    Public Property Baseline1Finish As Object = "NA"
    Public Property Baseline1Start As Object = "NA"
    Public Property Baseline1Work As Object = 0
    Public Property Baseline2Cost As Object = 0
    Public Property Baseline2Duration As Object = 0
    Public Property Baseline2Finish As Object = "NA"
    Public Property Baseline2Start As Object = "NA"
    Public Property Baseline2Work As Object = 0
    Public Property Baseline3Cost As Object = 0
    Public Property Baseline3Duration As Object = 0
    Public Property Baseline3Finish As Object = "NA"
    Public Property Baseline3Start As Object = "NA"
    Public Property Baseline3Work As Object = 0
    Public Property Baseline4Cost As Object = 0
    Public Property Baseline4Duration As Object = 0
    Public Property Baseline4Finish As Object = "NA"
    Public Property Baseline4Start As Object = "NA"
    Public Property Baseline4Work As Object = 0
    Public Property Baseline5Cost As Object = 0
    Public Property Baseline5Duration As Object = 0
    Public Property Baseline5Finish As Object = "NA"
    Public Property Baseline5Start As Object = "NA"
    Public Property Baseline5Work As Object = 0
    Public Property Baseline6Cost As Object = 0
    Public Property Baseline6Duration As Object = 0
    Public Property Baseline6Finish As Object = "NA"
    Public Property Baseline6Start As Object = "NA"
    Public Property Baseline6Work As Object = 0
    Public Property Baseline7Cost As Object = 0
    Public Property Baseline7Duration As Object = 0
    Public Property Baseline7Finish As Object = "NA"
    Public Property Baseline7Start As Object = "NA"
    Public Property Baseline7Work As Object = 0
    Public Property Baseline8Cost As Object = 0
    Public Property Baseline8Duration As Object = 0
    Public Property Baseline8Finish As Object = "NA"
    Public Property Baseline8Start As Object = "NA"
    Public Property Baseline8Work As Object = 0
    Public Property Baseline9Cost As Object = 0
    Public Property Baseline9Duration As Object = 0
    Public Property Baseline9Finish As Object = "NA"
    Public Property Baseline9Start As Object = "NA"
    Public Property Baseline9Work As Object = 0
    Public Property BaselineCost As Object = 0
    Public Property BaselineDuration As Object = 0
    Public Property BaselineFinish As Object = "NA"
    Public Property BaselineStart As Object = "NA"
    Public Property BaselineWork As Object = 0
    ''' <summary>
    ''' MS Project derives the earned-value fields (BCWP, BCWS, ACWP, CPI, SPI, CV, SV, EAC, VAC,
    ''' TCPI and their percentages) from baseline, actual and scheduled values, and most of them are
    ''' read-only there; in this stub each one is a plain stored value that nothing recalculates, so
    ''' it stays 0 until code sets it.
    ''' </summary>
    Public Property CPI As Object = 0
    Public Property CV As Object = 0
    Public Property CVPercent As Object = 0
    Public Property Confirmed As Object = False
    Public Property ConstraintDate As Object = "NA"
    Public Property ConstraintType As Object = 0
    Public Property Contact As Object = ""
    Public Property Cost As Object = 0
    Public Property Cost1 As Object = 0
    Public Property Cost10 As Object = 0
    Public Property Cost2 As Object = 0
    Public Property Cost3 As Object = 0
    Public Property Cost4 As Object = 0
    Public Property Cost5 As Object = 0
    Public Property Cost6 As Object = 0
    Public Property Cost7 As Object = 0
    Public Property Cost8 As Object = 0
    Public Property Cost9 As Object = 0
    Public Property CostVariance As Object = 0
    Public Property Created As Object = "NA"
    ''' <summary>
    ''' In MS Project Critical is read-only and follows from the task's slack; here it is a settable
    ''' flag with no tie to TotalSlack or any other field.
    ''' </summary>
    Public Property Critical As Object = False
    Public Property Date1 As Object = "NA"
    Public Property Date10 As Object = "NA"
    Public Property Date2 As Object = "NA"
    Public Property Date3 As Object = "NA"
    Public Property Date4 As Object = "NA"
    Public Property Date5 As Object = "NA"
    Public Property Date6 As Object = "NA"
    Public Property Date7 As Object = "NA"
    Public Property Date8 As Object = "NA"
    Public Property Date9 As Object = "NA"
    Public Property Deadline As Object = "NA"
    ''' <summary>
    ''' In MS Project, changing Start or Duration of an automatically scheduled task moves its
    ''' Finish; in this stub Start, Duration and Finish are separate stored values, so changing one
    ''' leaves the others unchanged.
    ''' </summary>
    Public Property Duration As Object = 0
    Public Property Duration1 As Object = 0
    Public Property Duration10 As Object = 0
    Public Property Duration2 As Object = 0
    Public Property Duration3 As Object = 0
    Public Property Duration4 As Object = 0
    Public Property Duration5 As Object = 0
    Public Property Duration6 As Object = 0
    Public Property Duration7 As Object = 0
    Public Property Duration8 As Object = 0
    Public Property Duration9 As Object = 0
    Public Property DurationVariance As Object = 0
    Public Property EAC As Object = 0
    ''' <summary>
    ''' EarlyStart, EarlyFinish, LateStart, LateFinish, TotalSlack and FreeSlack are read-only
    ''' scheduling results in MS Project; this stub lets code assign them and never computes them,
    ''' so they keep "NA" or 0 unless set.
    ''' </summary>
    Public Property EarlyFinish As Object = "NA"
    Public Property EarlyStart As Object = "NA"
    Public Property EarnedValueMethod As Object = 0
    Public Property EffortDriven As Object = False
    Public Property Estimated As Object = False
    Public Property ExternalTask As Object = False
    Public Property Finish As Object = "NA"
    Public Property Finish1 As Object = "NA"
    Public Property Finish10 As Object = "NA"
    Public Property Finish2 As Object = "NA"
    Public Property Finish3 As Object = "NA"
    Public Property Finish4 As Object = "NA"
    Public Property Finish5 As Object = "NA"
    Public Property Finish6 As Object = "NA"
    Public Property Finish7 As Object = "NA"
    Public Property Finish8 As Object = "NA"
    Public Property Finish9 As Object = "NA"
    Public Property FinishSlack As Object = 0
    Public Property FinishVariance As Object = 0
    Public Property FixedCost As Object = 0
    Public Property FixedCostAccrual As Object = 0
    Public Property Flag1 As Object = False
    Public Property Flag10 As Object = False
    Public Property Flag11 As Object = False
    Public Property Flag12 As Object = False
    Public Property Flag13 As Object = False
    Public Property Flag14 As Object = False
    Public Property Flag15 As Object = False
    Public Property Flag16 As Object = False
    Public Property Flag17 As Object = False
    Public Property Flag18 As Object = False
    Public Property Flag19 As Object = False
    Public Property Flag2 As Object = False
    Public Property Flag20 As Object = False
    Public Property Flag3 As Object = False
    Public Property Flag4 As Object = False
    Public Property Flag5 As Object = False
    Public Property Flag6 As Object = False
    Public Property Flag7 As Object = False
    Public Property Flag8 As Object = False
    Public Property Flag9 As Object = False
    Public Property FreeSlack As Object = 0
    Public Property GroupBySummary As Object = False
    Public Property Guid As Object = ""
    Public Property HideBar As Object = False
    Public Property Hyperlink As Object = ""
    Public Property HyperlinkAddress As Object = ""
    Public Property HyperlinkHREF As Object = ""
    Public Property HyperlinkSubAddress As Object = ""
    ''' <summary>
    ''' MS Project assigns ID and UniqueID itself and keeps them distinct across tasks; here both
    ''' start at 0 and any caller can set them, with no check for duplicates.
    ''' </summary>
    Public Property ID As Object = 0
    Public Property LateFinish As Object = "NA"
    Public Property LateStart As Object = "NA"
    Public Property LevelIndividualAssignments As Object = False
    Public Property LevelingCanSplit As Object = False
    Public Property LevelingDelay As Object = 0
    Public Property LinkedFields As Object = False
    Public Property Marked As Object = False
    Public Property Milestone As Object = False
    Public Property Name As Object = ""
    Public Property Notes As Object = ""
    Public Property Number1 As Object = 0
    Public Property Number10 As Object = 0
    Public Property Number11 As Object = 0
    Public Property Number12 As Object = 0
    Public Property Number13 As Object = 0
    Public Property Number14 As Object = 0
    Public Property Number15 As Object = 0
    Public Property Number16 As Object = 0
    Public Property Number17 As Object = 0
    Public Property Number18 As Object = 0
    Public Property Number19 As Object = 0
    Public Property Number2 As Object = 0
    Public Property Number20 As Object = 0
    Public Property Number3 As Object = 0
    Public Property Number4 As Object = 0
    Public Property Number5 As Object = 0
    Public Property Number6 As Object = 0
    Public Property Number7 As Object = 0
    Public Property Number8 As Object = 0
    Public Property Number9 As Object = 0
    Public Property Objects As Object = 0
    Public Property OutlineCode1 As Object = ""
    Public Property OutlineCode10 As Object = ""
    Public Property OutlineCode2 As Object = ""
    Public Property OutlineCode3 As Object = ""
    Public Property OutlineCode4 As Object = ""
    Public Property OutlineCode5 As Object = ""
    Public Property OutlineCode6 As Object = ""
    Public Property OutlineCode7 As Object = ""
    Public Property OutlineCode8 As Object = ""
    Public Property OutlineCode9 As Object = ""
    Public Property OutlineLevel As Object = 0
    Public Property OutlineNumber As Object = ""
    Public Property Overallocated As Object = False
    Public Property OvertimeCost As Object = 0
    Public Property OvertimeWork As Object = 0
    ''' <summary>
    ''' In MS Project, setting PercentComplete also updates the actual start, actual duration and
    ''' remaining duration; in this stub only this value changes.
    ''' </summary>
    Public Property PercentComplete As Object = 0
    Public Property PercentWorkComplete As Object = 0
    Public Property PhysicalPercentComplete As Object = 0
    ''' <summary>
    ''' In MS Project, assigning Predecessors creates task links, which in turn changes the linked
    ''' tasks' Successors; here Predecessors and Successors are independent strings and no links are
    ''' made.
    ''' </summary>
    Public Property Predecessors As Object = ""
    Public Property PreleveledFinish As Object = "NA"
    Public Property PreleveledStart As Object = "NA"
    Public Property Priority As Object = 0
    Public Property Project As Object = ""
    Public Property Recurring As Object = False
    Public Property RegularWork As Object = 0
    Public Property RemainingCost As Object = 0
    Public Property RemainingDuration As Object = 0
    Public Property RemainingOvertimeCost As Object = 0
    Public Property RemainingOvertimeWork As Object = 0
    Public Property RemainingWork As Object = 0
    Public Property ResourceGroup As Object = ""
    Public Property ResourceInitials As Object = ""
    Public Property ResourceNames As Object = ""
    Public Property ResourcePhonetics As Object = ""
    Public Property ResponsePending As Object = False
    Public Property [Resume] As Object = "NA"
    Public Property Rollup As Object = False
    Public Property SPI As Object = 0
    Public Property SV As Object = 0
    Public Property SVPercent As Object = 0
    Public Property Start As Object = "NA"
    Public Property Start1 As Object = "NA"
    Public Property Start10 As Object = "NA"
    Public Property Start2 As Object = "NA"
    Public Property Start3 As Object = "NA"
    Public Property Start4 As Object = "NA"
    Public Property Start5 As Object = "NA"
    Public Property Start6 As Object = "NA"
    Public Property Start7 As Object = "NA"
    Public Property Start8 As Object = "NA"
    Public Property Start9 As Object = "NA"
    Public Property StartSlack As Object = 0
    Public Property StartVariance As Object = 0
    Public Property Status As Object = 0
    Public Property [Stop] As Object = "NA"
    Public Property Subproject As Object = ""
    Public Property Successors As Object = ""
    ''' <summary>
    ''' In MS Project Summary is read-only and comes from the outline structure; here it is a plain
    ''' flag, so changing OutlineLevel does not affect it.
    ''' </summary>
    Public Property Summary As Object = False
    Public Property TCPI As Object = 0
    Public Property TeamStatusPending As Object = False
    Public Property Text1 As Object = ""
    Public Property Text10 As Object = ""
    Public Property Text11 As Object = ""
    Public Property Text12 As Object = ""
    Public Property Text13 As Object = ""
    Public Property Text14 As Object = ""
    Public Property Text15 As Object = ""
    Public Property Text16 As Object = ""
    Public Property Text17 As Object = ""
    Public Property Text18 As Object = ""
    Public Property Text19 As Object = ""
    Public Property Text2 As Object = ""
    Public Property Text20 As Object = ""
    Public Property Text21 As Object = ""
    Public Property Text22 As Object = ""
    Public Property Text23 As Object = ""
    Public Property Text24 As Object = ""
    Public Property Text25 As Object = ""
    Public Property Text26 As Object = ""
    Public Property Text27 As Object = ""
    Public Property Text28 As Object = ""
    Public Property Text29 As Object = ""
    Public Property Text3 As Object = ""
    Public Property Text30 As Object = ""
    Public Property Text4 As Object = ""
    Public Property Text5 As Object = ""
    Public Property Text6 As Object = ""
    Public Property Text7 As Object = ""
    Public Property Text8 As Object = ""
    Public Property Text9 As Object = ""
    Public Property TotalSlack As Object = 0
    Public Property Type As Object = 0
    Public Property UniqueID As Object = 0
    Public Property UniqueIDPredecessors As Object = ""
    Public Property UniqueIDSuccessors As Object = ""
    Public Property VAC As Object = 0
    Public Property WBS As Object = ""
    Public Property WBSPredecessors As Object = ""
    Public Property WBSSuccessors As Object = ""
    Public Property Work As Object = 0
    Public Property WorkVariance As Object = 0
    Public Property Active As Object = True
    Public Property StatusIndicator As Object = 0
    Public Property TaskCalendar As Object = "None"
End Class

''' <summary>An assignment of a resource to a task (an interface, as the code converts a Task variable to it).</summary>
Public Interface Assignment
    Property ActualFinish As Object
    Property ActualOvertimeWork As Object
    Property ActualStart As Object
    Property ActualWork As Object
    Property Baseline10Finish As Object
    Property Baseline10Start As Object
    Property Baseline10Work As Object
    Property Baseline1Cost As Object
    Property Baseline1Finish As Object
    Property Baseline1Start As Object
    Property Baseline1Work As Object
    Property Baseline2Finish As Object
    Property Baseline2Start As Object
    Property Baseline2Work As Object
    Property Baseline3Finish As Object
    Property Baseline3Start As Object
    Property Baseline3Work As Object
    Property Baseline4Finish As Object
    Property Baseline4Start As Object
    Property Baseline4Work As Object
    Property Baseline5Finish As Object
    Property Baseline5Start As Object
    Property Baseline5Work As Object
    Property Baseline6Finish As Object
    Property Baseline6Start As Object
    Property Baseline6Work As Object
    Property Baseline7Finish As Object
    Property Baseline7Start As Object
    Property Baseline7Work As Object
    Property Baseline8Finish As Object
    Property Baseline8Start As Object
    Property Baseline8Work As Object
    Property Baseline9Finish As Object
    Property Baseline9Start As Object
    Property Baseline9Work As Object
    Property BaselineFinish As Object
    Property BaselineStart As Object
    Property BaselineWork As Object
    Property Confirmed As Object
    Property Cost As Object
    Property Date1 As Object
    Property Date10 As Object
    Property Date2 As Object
    Property Date3 As Object
    Property Date4 As Object
    Property Date5 As Object
    Property Date6 As Object
    Property Date7 As Object
    Property Date8 As Object
    Property Date9 As Object
    Property Duration1 As Object
    Property Duration10 As Object
    Property Duration2 As Object
    Property Duration3 As Object
    Property Duration4 As Object
    Property Duration5 As Object
    Property Duration6 As Object
    Property Duration7 As Object
    Property Duration8 As Object
    Property Duration9 As Object
    Property Finish As Object
    Property Finish1 As Object
    Property Finish10 As Object
    Property Finish2 As Object
    Property Finish3 As Object
    Property Finish4 As Object
    Property Finish5 As Object
    Property Finish6 As Object
    Property Finish7 As Object
    Property Finish8 As Object
    Property Finish9 As Object
    Property Flag1 As Object
    Property Flag10 As Object
    Property Flag11 As Object
    Property Flag12 As Object
    Property Flag13 As Object
    Property Flag14 As Object
    Property Flag15 As Object
    Property Flag16 As Object
    Property Flag17 As Object
    Property Flag18 As Object
    Property Flag19 As Object
    Property Flag2 As Object
    Property Flag20 As Object
    Property Flag3 As Object
    Property Flag4 As Object
    Property Flag5 As Object
    Property Flag6 As Object
    Property Flag7 As Object
    Property Flag8 As Object
    Property Flag9 As Object
    Property Guid As Object
    Property Hyperlink As Object
    Property HyperlinkAddress As Object
    Property HyperlinkHREF As Object
    Property HyperlinkSubAddress As Object
    Property LevelingDelay As Object
    Property LinkedFields As Object
    Property Notes As Object
    Property Number1 As Object
    Property Number10 As Object
    Property Number11 As Object
    Property Number12 As Object
    Property Number13 As Object
    Property Number14 As Object
    Property Number15 As Object
    Property Number16 As Object
    Property Number17 As Object
    Property Number18 As Object
    Property Number19 As Object
    Property Number2 As Object
    Property Number20 As Object
    Property Number3 As Object
    Property Number4 As Object
    Property Number5 As Object
    Property Number6 As Object
    Property Number7 As Object
    Property Number8 As Object
    Property Number9 As Object
    Property Overallocated As Object
    Property OvertimeCost As Object
    Property OvertimeWork As Object
    Property Peak As Object
    Property PercentWorkComplete As Object
    Property Project As Object
    Property RegularWork As Object
    Property RemainingCost As Object
    Property RemainingOvertimeCost As Object
    Property RemainingOvertimeWork As Object
    Property RemainingWork As Object
    Property ResourceName As Object
    Property SV As Object
    Property Start As Object
    Property Start1 As Object
    Property Start10 As Object
    Property Start2 As Object
    Property Start3 As Object
    Property Start4 As Object
    Property Start5 As Object
    Property Start6 As Object
    Property Start7 As Object
    Property Start8 As Object
    Property Start9 As Object
    Property StartVariance As Object
    Property TaskID As Object
    Property TaskName As Object
    Property TaskUniqueID As Object
    Property TeamStatusPending As Object
    Property VAC As Object
    Property Work As Object
    Property WorkVariance As Object
End Interface

Public Class AssignmentItem
    Inherits FieldHolder
    Implements Assignment
    Public Property UniqueID As Object = 0
    Public Property ResourceUniqueID As Object = 0
    Public Property ActualFinish As Object = "NA" Implements Assignment.ActualFinish
    Public Property ActualOvertimeWork As Object = 0 Implements Assignment.ActualOvertimeWork
    Public Property ActualStart As Object = "NA" Implements Assignment.ActualStart
    Public Property ActualWork As Object = 0 Implements Assignment.ActualWork
    Public Property Baseline10Finish As Object = "NA" Implements Assignment.Baseline10Finish
    Public Property Baseline10Start As Object = "NA" Implements Assignment.Baseline10Start
    Public Property Baseline10Work As Object = 0 Implements Assignment.Baseline10Work
    Public Property Baseline1Cost As Object = 0 Implements Assignment.Baseline1Cost
    Public Property Baseline1Finish As Object = "NA" Implements Assignment.Baseline1Finish
    Public Property Baseline1Start As Object = "NA" Implements Assignment.Baseline1Start
    Public Property Baseline1Work As Object = 0 Implements Assignment.Baseline1Work
    Public Property Baseline2Finish As Object = "NA" Implements Assignment.Baseline2Finish
    Public Property Baseline2Start As Object = "NA" Implements Assignment.Baseline2Start
    Public Property Baseline2Work As Object = 0 Implements Assignment.Baseline2Work
    Public Property Baseline3Finish As Object = "NA" Implements Assignment.Baseline3Finish
    Public Property Baseline3Start As Object = "NA" Implements Assignment.Baseline3Start
    Public Property Baseline3Work As Object = 0 Implements Assignment.Baseline3Work
    Public Property Baseline4Finish As Object = "NA" Implements Assignment.Baseline4Finish
    Public Property Baseline4Start As Object = "NA" Implements Assignment.Baseline4Start
    Public Property Baseline4Work As Object = 0 Implements Assignment.Baseline4Work
    Public Property Baseline5Finish As Object = "NA" Implements Assignment.Baseline5Finish
    Public Property Baseline5Start As Object = "NA" Implements Assignment.Baseline5Start
    Public Property Baseline5Work As Object = 0 Implements Assignment.Baseline5Work
    Public Property Baseline6Finish As Object = "NA" Implements Assignment.Baseline6Finish
    Public Property Baseline6Start As Object = "NA" Implements Assignment.Baseline6Start
    Public Property Baseline6Work As Object = 0 Implements Assignment.Baseline6Work
    Public Property Baseline7Finish As Object = "NA" Implements Assignment.Baseline7Finish
    Public Property Baseline7Start As Object = "NA" Implements Assignment.Baseline7Start
    Public Property Baseline7Work As Object = 0 Implements Assignment.Baseline7Work
    Public Property Baseline8Finish As Object = "NA" Implements Assignment.Baseline8Finish
    Public Property Baseline8Start As Object = "NA" Implements Assignment.Baseline8Start
    Public Property Baseline8Work As Object = 0 Implements Assignment.Baseline8Work
    Public Property Baseline9Finish As Object = "NA" Implements Assignment.Baseline9Finish
    Public Property Baseline9Start As Object = "NA" Implements Assignment.Baseline9Start
    Public Property Baseline9Work As Object = 0 Implements Assignment.Baseline9Work
    Public Property BaselineFinish As Object = "NA" Implements Assignment.BaselineFinish
    Public Property BaselineStart As Object = "NA" Implements Assignment.BaselineStart
    Public Property BaselineWork As Object = 0 Implements Assignment.BaselineWork
    Public Property Confirmed As Object = False Implements Assignment.Confirmed
    ''' <summary>
    ''' In MS Project an assignment's Cost follows its work and the resource's rates; in this stub
    ''' Cost and Work are unrelated stored values, and neither one updates the other.
    ''' </summary>
    Public Property Cost As Object = 0 Implements Assignment.Cost
    Public Property Date1 As Object = "NA" Implements Assignment.Date1
    Public Property Date10 As Object = "NA" Implements Assignment.Date10
    Public Property Date2 As Object = "NA" Implements Assignment.Date2
    Public Property Date3 As Object = "NA" Implements Assignment.Date3
    Public Property Date4 As Object = "NA" Implements Assignment.Date4
    Public Property Date5 As Object = "NA" Implements Assignment.Date5
    Public Property Date6 As Object = "NA" Implements Assignment.Date6
    Public Property Date7 As Object = "NA" Implements Assignment.Date7
    Public Property Date8 As Object = "NA" Implements Assignment.Date8
    Public Property Date9 As Object = "NA" Implements Assignment.Date9
    Public Property Duration1 As Object = 0 Implements Assignment.Duration1
    Public Property Duration10 As Object = 0 Implements Assignment.Duration10
    Public Property Duration2 As Object = 0 Implements Assignment.Duration2
    Public Property Duration3 As Object = 0 Implements Assignment.Duration3
    Public Property Duration4 As Object = 0 Implements Assignment.Duration4
    Public Property Duration5 As Object = 0 Implements Assignment.Duration5
    Public Property Duration6 As Object = 0 Implements Assignment.Duration6
    Public Property Duration7 As Object = 0 Implements Assignment.Duration7
    Public Property Duration8 As Object = 0 Implements Assignment.Duration8
    Public Property Duration9 As Object = 0 Implements Assignment.Duration9
    Public Property Finish As Object = "NA" Implements Assignment.Finish
    Public Property Finish1 As Object = "NA" Implements Assignment.Finish1
    Public Property Finish10 As Object = "NA" Implements Assignment.Finish10
    Public Property Finish2 As Object = "NA" Implements Assignment.Finish2
    Public Property Finish3 As Object = "NA" Implements Assignment.Finish3
    Public Property Finish4 As Object = "NA" Implements Assignment.Finish4
    Public Property Finish5 As Object = "NA" Implements Assignment.Finish5
    Public Property Finish6 As Object = "NA" Implements Assignment.Finish6
    Public Property Finish7 As Object = "NA" Implements Assignment.Finish7
    Public Property Finish8 As Object = "NA" Implements Assignment.Finish8
    Public Property Finish9 As Object = "NA" Implements Assignment.Finish9
    Public Property Flag1 As Object = False Implements Assignment.Flag1
    Public Property Flag10 As Object = False Implements Assignment.Flag10
    Public Property Flag11 As Object = False Implements Assignment.Flag11
    Public Property Flag12 As Object = False Implements Assignment.Flag12
    Public Property Flag13 As Object = False Implements Assignment.Flag13
    Public Property Flag14 As Object = False Implements Assignment.Flag14
    Public Property Flag15 As Object = False Implements Assignment.Flag15
    Public Property Flag16 As Object = False Implements Assignment.Flag16
    Public Property Flag17 As Object = False Implements Assignment.Flag17
    Public Property Flag18 As Object = False Implements Assignment.Flag18
    Public Property Flag19 As Object = False Implements Assignment.Flag19
    Public Property Flag2 As Object = False Implements Assignment.Flag2
    Public Property Flag20 As Object = False Implements Assignment.Flag20
    Public Property Flag3 As Object = False Implements Assignment.Flag3
    Public Property Flag4 As Object = False Implements Assignment.Flag4
    Public Property Flag5 As Object = False Implements Assignment.Flag5
    Public Property Flag6 As Object = False Implements Assignment.Flag6
    Public Property Flag7 As Object = False Implements Assignment.Flag7
    Public Property Flag8 As Object = False Implements Assignment.Flag8
    Public Property Flag9 As Object = False Implements Assignment.Flag9
    Public Property Guid As Object = "" Implements Assignment.Guid
    Public Property Hyperlink As Object = "" Implements Assignment.Hyperlink
    Public Property HyperlinkAddress As Object = "" Implements Assignment.HyperlinkAddress
    Public Property HyperlinkHREF As Object = "" Implements Assignment.HyperlinkHREF
    Public Property HyperlinkSubAddress As Object = "" Implements Assignment.HyperlinkSubAddress
    Public Property LevelingDelay As Object = 0 Implements Assignment.LevelingDelay
    Public Property LinkedFields As Object = False Implements Assignment.LinkedFields
    Public Property Notes As Object = "" Implements Assignment.Notes
    Public Property Number1 As Object = 0 Implements Assignment.Number1
    Public Property Number10 As Object = 0 Implements Assignment.Number10
    Public Property Number11 As Object = 0 Implements Assignment.Number11
    Public Property Number12 As Object = 0 Implements Assignment.Number12
    Public Property Number13 As Object = 0 Implements Assignment.Number13
    Public Property Number14 As Object = 0 Implements Assignment.Number14
    Public Property Number15 As Object = 0 Implements Assignment.Number15
    Public Property Number16 As Object = 0 Implements Assignment.Number16
    Public Property Number17 As Object = 0 Implements Assignment.Number17
    Public Property Number18 As Object = 0 Implements Assignment.Number18
    Public Property Number19 As Object = 0 Implements Assignment.Number19
    Public Property Number2 As Object = 0 Implements Assignment.Number2
    Public Property Number20 As Object = 0 Implements Assignment.Number20
    Public Property Number3 As Object = 0 Implements Assignment.Number3
    Public Property Number4 As Object = 0 Implements Assignment.Number4
    Public Property Number5 As Object = 0 Implements Assignment.Number5
    Public Property Number6 As Object = 0 Implements Assignment.Number6
    Public Property Number7 As Object = 0 Implements Assignment.Number7
    Public Property Number8 As Object = 0 Implements Assignment.Number8
    Public Property Number9 As Object = 0 Implements Assignment.Number9
    Public Property Overallocated As Object = False Implements Assignment.Overallocated
    Public Property OvertimeCost As Object = 0 Implements Assignment.OvertimeCost
    Public Property OvertimeWork As Object = 0 Implements Assignment.OvertimeWork
    ''' <summary>
    ''' In MS Project Peak is read-only and computed from the assignment's units over time; here it
    ''' is a stored value that stays 0 unless set.
    ''' </summary>
    Public Property Peak As Object = 0 Implements Assignment.Peak
    Public Property PercentWorkComplete As Object = 0 Implements Assignment.PercentWorkComplete
    Public Property Project As Object = "" Implements Assignment.Project
    Public Property RegularWork As Object = 0 Implements Assignment.RegularWork
    Public Property RemainingCost As Object = 0 Implements Assignment.RemainingCost
    Public Property RemainingOvertimeCost As Object = 0 Implements Assignment.RemainingOvertimeCost
    Public Property RemainingOvertimeWork As Object = 0 Implements Assignment.RemainingOvertimeWork
    Public Property RemainingWork As Object = 0 Implements Assignment.RemainingWork
    ''' <summary>
    ''' In MS Project, setting an assignment's ResourceName moves the assignment to that resource;
    ''' this stub only stores the text and leaves ResourceUniqueID unchanged.
    ''' </summary>
    Public Property ResourceName As Object = "" Implements Assignment.ResourceName
    Public Property SV As Object = 0 Implements Assignment.SV
    Public Property Start As Object = "NA" Implements Assignment.Start
    Public Property Start1 As Object = "NA" Implements Assignment.Start1
    Public Property Start10 As Object = "NA" Implements Assignment.Start10
    Public Property Start2 As Object = "NA" Implements Assignment.Start2
    Public Property Start3 As Object = "NA" Implements Assignment.Start3
    Public Property Start4 As Object = "NA" Implements Assignment.Start4
    Public Property Start5 As Object = "NA" Implements Assignment.Start5
    Public Property Start6 As Object = "NA" Implements Assignment.Start6
    Public Property Start7 As Object = "NA" Implements Assignment.Start7
    Public Property Start8 As Object = "NA" Implements Assignment.Start8
    Public Property Start9 As Object = "NA" Implements Assignment.Start9
    Public Property StartVariance As Object = 0 Implements Assignment.StartVariance
    ''' <summary>
    ''' In MS Project, TaskID, TaskName and TaskUniqueID are taken from the assigned task; here each
    ''' is a separate stored value, with no link to any Task object's fields.
    ''' </summary>
    Public Property TaskID As Object = 0 Implements Assignment.TaskID
    Public Property TaskName As Object = "" Implements Assignment.TaskName
    Public Property TaskUniqueID As Object = 0 Implements Assignment.TaskUniqueID
    Public Property TeamStatusPending As Object = False Implements Assignment.TeamStatusPending
    Public Property VAC As Object = 0 Implements Assignment.VAC
    Public Property Work As Object = 0 Implements Assignment.Work
    Public Property WorkVariance As Object = 0 Implements Assignment.WorkVariance
End Class
