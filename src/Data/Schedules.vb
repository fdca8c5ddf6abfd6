Imports DevExpress.Xpo
Imports DevExpress.Data.Filtering

Namespace Global.myPractice.Data

    ''' <summary>One item of the MBS fee schedule, as imported (text columns); ItemNum is five digits, e.g. "00023".</summary>
    Public Class MBS
        Inherits XPBaseObject

        ''' <summary>
        ''' XPO persistent objects live in a session; the session passed here is the one that loads
        ''' and saves this row.
        ''' </summary>
        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        ''' <summary>
        ''' The key is not generated, so ItemNum must be set before saving. It keeps the five-digit
        ''' text form, so "23" and "00023" would be different keys.
        ''' </summary>
        <Key> Public Property ItemNum As String
        Public Property SubItemNum As String
        Public Property ItemStartDate As String
        Public Property ItemEndDate As String
        Public Property Category As String
        Public Property [Group] As String
        Public Property SubGroup As String
        Public Property SubHeading As String
        Public Property ItemType As String
        Public Property FeeType As String
        Public Property ProviderType As String
        Public Property NewItem As String
        Public Property ItemChange As String
        Public Property AnaesChange As String
        Public Property DescriptorChange As String
        Public Property FeeChange As String
        Public Property EMSNChange As String
        Public Property EMSNCap As String
        Public Property BenefitType As String
        Public Property BenefitStartDate As String
        Public Property FeeStartDate As String
        ''' <summary>
        ''' The fee columns are held as text, as imported. Any arithmetic on them, or a copy into
        ''' the Decimal fees of Items, has to parse them first.
        ''' </summary>
        Public Property ScheduleFee As String
        Public Property Benefit75 As String
        Public Property Benefit85 As String
        Public Property Benefit100 As String
        Public Property BasicUnits As String
        Public Property EMSNStartDate As String
        Public Property EMSNEndDate As String
        Public Property EMSNFixedCapAmount As String
        Public Property EMSNMaximumCap As String
        Public Property EMSNPercentageCap As String
        Public Property EMSNDescription As String
        Public Property EMSNChangeDate As String
        Public Property Anaes As String
        Public Property DerivedFeeStartDate As String
        Public Property DerivedFee As String
        Public Property DescriptionStartDate As String
        Public Property Description As String
        Public Property QFEStartDate As String
        Public Property QFEEndDate As String
    End Class

    ''' <summary>One item of the DVA allied health fee schedule.</summary>
    Public Class DVAAlliedHealthItems
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        ''' <summary>
        ''' Keyed by the item number as supplied, not a generated value, the same as MBS.ItemNum.
        ''' </summary>
        <Key> Public Property ItemNum As String
        Public Property ItemGroup As String
        ''' <summary>
        ''' Unlike the MBS fee columns, this fee is already stored as a number.
        ''' </summary>
        Public Property Fee As Decimal
        Public Property ItemDescription As String
    End Class

    ''' <summary>One fee schedule import (ImportType "MBS" or "DVA") of the file for FileDate, e.g. "July 2024".</summary>
    Public Class MBSImportHistory
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        ''' <summary>
        ''' Key(True) lets XPO generate the Guid when the row is first saved.
        ''' </summary>
        <Key(True)> Public Property MBSImportHistoryGUID As Guid
        Public Property FileDate As String
        Public Property ImportType As String
        Public Property FileImported As DateTime
        Public Property ImportedByUser As Integer
        ''' <summary>When the practice's items were updated from this import; Nothing until then.</summary>
        Public Property ItemsUpdated As DateTime?
        ''' <summary>
        ''' This is a plain Integer, not a nullable one. It reads 0 until it is set, even while
        ''' ItemsUpdated is still Nothing.
        ''' </summary>
        Public Property UpdatedByUser As Integer

        ''' <summary>
        ''' These are criteria operands for queries on this class. Their strings must match the
        ''' property names exactly, because renaming a property does not update them and a mismatch
        ''' only fails when the query runs.
        ''' </summary>
        Public NotInheritable Class Fields
            Public Shared ReadOnly FileDate As New OperandProperty("FileDate")
            Public Shared ReadOnly ImportType As New OperandProperty("ImportType")
        End Class
    End Class

    ''' <summary>A product or service the practice bills, with the fees copied from the schedules.</summary>
    Public Class Items
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        ''' <summary>
        ''' Generated by XPO on first save, so an item is identified by this Guid rather than by
        ''' ItemCode.
        ''' </summary>
        <Key(True)> Public Property ItemGUID As Guid
        ''' <summary>The schedule item number (key of MBS / DVAAlliedHealthItems).</summary>
        Public Property ItemCode As String
        ''' <summary>
        ''' The fees copied from the schedules are held as Decimal here, whereas MBS keeps its fees
        ''' as text.
        ''' </summary>
        Public Property MBSScheduleFee As Decimal
        Public Property MBSBenefit85 As Decimal
        Public Property DVAFee As Decimal

        ''' <summary>
        ''' This operand filters items by ItemCode, for example to find the items matching one
        ''' schedule item number.
        ''' </summary>
        Public NotInheritable Class Fields
            Public Shared ReadOnly ItemCode As New OperandProperty("ItemCode")
        End Class
    End Class
End Namespace
