' Abstract consignment calculation taking freight and extra-charge line arguments and returning a
' Boolean.
Imports DBStructure

Public MustInherit Class clsConsignment
    Public MustOverride Function Calculate(ByVal typConsignment As cls_TMS_Consignment, ByVal iFreightLine As Integer, ByVal iExtraChargeLine As Integer) As Boolean
End Class
