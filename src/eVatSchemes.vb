''' <summary>
''' Sage 50's VAT scheme, as the sum of the company's SetupData VAT_CASH_FLAG and VAT_SCHEME_FLAG.
''' The validators compare it by name with these two schemes.
''' </summary>
Public Enum eVatSchemes As SByte
    Standard = 0
    FlatRateInvoiceBased = 2
End Enum
