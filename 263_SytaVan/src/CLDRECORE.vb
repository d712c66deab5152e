''' <summary>
''' The data base class of the retail programs (library BDRECORE): CLDREMOVG (gift card and card
''' movements), CLDREGTES (loyalty cards) and CLDRETIPT (card types) inherit it. All that they
''' call on their base (Init, OpenRecordset, Execute, the transactions, GetSettingBus,
''' ScriviActLog, the query builders) is CLD__BASE's, and Init is the only member they override,
''' so this class adds no member of its own.
''' </summary>
Public Class CLDRECORE
    Inherits CLD__BASE

End Class
