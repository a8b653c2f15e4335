' Replacement of the Tally SDK library (stand-in, not the maker's library): the voucher
' types that the page fills and TallyInterface turns into Tally's import XML.
Namespace Cylaza.Mediware.TallySDK

    Public Enum VoucherTypes
        Journal
        Receipt
        Contra
        CreditNote
        DebitNote
        DeliveryNote
        Other
        Payment
        Purchase
        Sales
    End Enum

    Public Enum AmountType
        Debit
        Credit
    End Enum

    Public Enum BillReferenceType
        NewReference
        AgainstReference
    End Enum

    Public Class Ledger
        Public Property LedgerName As String
    End Class

    Public Class Voucher
        Public Property RemoteId As String
        Public Property VoucherDate As Date
        Public Property VoucherType As VoucherTypes
        Public Property Narration As String
        Public Property ReferenceNumber As String
        Public Property VoucherItems As New List(Of VoucherItem)
    End Class

    Public Class VoucherItem
        Public Property AmountType As AmountType
        Public Property Amount As Double
        Public Property LedgerName As String
        Public Property Narration As String
        Public Property BankAllocationList As New List(Of VoucherBankAllocation)
        Public Property BillReferenceList As New List(Of VoucherBillReference)
    End Class

    Public Class VoucherBankAllocation
        Public Property BankAllocationName As String
        Public Property BankName As String
        Public Property TransactionType As String
        Public Property InstrumentNo As String
        Public Property InstrumentDate As Date
        Public Property Amount As Double
    End Class

    Public Class VoucherBillReference
        Public Property ReferenceType As BillReferenceType
        Public Property BillReference As String
        Public Property Amount As Double
    End Class

    Public Class VoucherResponse
        Public Property Status As Boolean
        Public Property FriendlyErrorMessage As String
        Public Property TallyXMLstring As String
    End Class

End Namespace
