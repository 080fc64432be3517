Namespace hr
''' <summary>
''' A row of table phy (an inquiry). It is the same record as Timing.TimestampRecord, which the
''' shipment screens use, so it takes that record's fields: Sequence is phyCode, Timestamp is
''' phyDateTime, and the other nineteen follow phy's columns in order.
''' </summary>
Friend Class BoardRecord
    Inherits Timing.TimestampRecord
End Class
End Namespace
