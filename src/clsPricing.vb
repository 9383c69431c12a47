Imports DBStructure

''' <summary>
''' Client pricing rules; exposes the consignment calculator used for TMS pricing.
''' </summary>
Public MustInherit Class clsPricing
    'TMS Pricing Properties
    Public MustOverride Property Consignment() As clsConsignment
End Class
