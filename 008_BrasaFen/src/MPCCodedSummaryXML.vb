' Holds the private, module-wide state for a coded summary: scalar working fields for the current
' item, arrays with one slot per section, and two-dimensional arrays with one slot per section and
' row. Every field is Private, so only this module's members can read or write it. The ReadOnly
' arrays can't be replaced, but their elements can still be written.
Partial Public Module MPCCodedSummaryXML
    Private Fullcodetext As String
    Private CodeText As String

    Private CodeLen As Integer
    Private NMilestonexx As Integer
    Private SymbolNumber As Integer
    Private UID As String
    Private TaskTitle As String
    Private Mdate As String

    Private ReadOnly Nmiles As Integer
    Private Nmilestones As Integer


    Private Afinish As String
    Private Bfinish As String

    Private SymText As String
    Private SymbolColor As Integer
    ''' <summary>
    ''' Module fields are initialized in declaration order, so this must stay above the arrays that
    ''' use it as a bound; otherwise it would still be 0 and they would get a single slot.
    ''' </summary>
    Private ReadOnly Maxsections As Integer = 500
    Private Listmax As Integer
    Private Tag As String

    ''' <summary>
    ''' VB bounds are inclusive, so each dimension here has 501 slots, indices 0 to 500.
    ''' </summary>
    Private ReadOnly Dayscomplete(Maxsections, 500) As Double
    Private ReadOnly CodedP6StatusSym(Maxsections, 500) As Integer
    ''' <summary>
    ''' Its 22 entries, indices 0 to 21, match the last dimension of ColumnData.
    ''' </summary>
    Private ReadOnly ColumnTypes(21) As String
    Private ReadOnly CodedTypes(Maxsections) As String
    Private ReadOnly Milestonesrow As Integer
    Private ReadOnly Sectioncolors(Maxsections) As Color
    Private ReadOnly Sectiontitles(Maxsections) As String
    Private ReadOnly SectionMilestonesRow(Maxsections) As Integer
    Private ReadOnly SectionMilestonestoolboxRow(Maxsections) As Integer
    Private ReadOnly Sectionsymbology(Maxsections) As String
    ''' <summary>
    ''' This allocates 501 × 501 × 22 = 5,522,022 string slots when the module initializes.
    ''' </summary>
    Private ReadOnly ColumnData(Maxsections, 500, 21) As String
    Private ReadOnly Rowstartdates(Maxsections) As String
    Private ReadOnly Rowearliestfinishdates(Maxsections) As String
    Private ReadOnly Rowfinishdates(Maxsections) As String
    Private ReadOnly Finishdates(Maxsections, 500) As String
    Private ReadOnly Startdates(Maxsections, 500) As String
    Private ReadOnly Baselinefinishdates(Maxsections, 500) As String
    Private ReadOnly Baselinestartdates(Maxsections, 500) As String
    Private ReadOnly CodedStatusRow(Maxsections, 500) As Integer
    Private ReadOnly Durations(Maxsections, 500) As Integer
    Private ReadOnly Percentcompletes(Maxsections, 500) As Double
    Private Width As Double
    Private Percentcomplete As Double
    Private Projtask As Integer
    Private Symboltype As Integer
    Private ReadOnly Rowbaselinestartdates(Maxsections) As String
    Private ReadOnly Actualfinishdates(Maxsections, 500) As String
    Private ReadOnly Uniqueids(Maxsections, 500) As String
    Private ReadOnly Rowbaselinefinishdates(Maxsections) As String
    Private ReadOnly SymbolText(Maxsections, 500) As String
    Private ReadOnly SymbolNote2(Maxsections, 500) As String
    Private y As Integer
    Private ReadOnly Numberofmilestones(Maxsections) As Integer
    ''' <summary>
    ''' Left unassigned here, so it is Nothing until a member of this module creates the list.
    ''' </summary>
    Private mFinishDateLevels As List(Of Integer)

End Module
