''' <summary>
''' The postage choices of the postage type lists in frmAddNewItem2 and frmEMIF. Each value is the
''' list index of its entry, so the lists must keep this order.
''' </summary>
Public Enum PostageType
    GEM_Free = 0
    GEM_Fixed = 1
    GEM_Postage_By_Location = 2
    GEM_WeightOrDimension = 3
    GEM_FreeDomestic = 4
    GEM_NoPostage = 5
End Enum
