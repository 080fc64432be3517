' Creates a record of text and numeric fields whose constructor runs shared startup first, then
' ApplyDefaults, then assigns every field explicitly, so those assignments win over anything
' ApplyDefaults set. Text fields start empty, numbers start at zero, and Kind takes a localized
' string.
Namespace Timing
    Friend Partial Class TimestampRecord
        Public Sequence As Long
        Public Timestamp As DateTime
        Public Label, Title, Notes As Object
        Public Rate As Double
        Public Source, Target, Owner, Region, Author, Category As Object
        Public Weight, Offset, Ratio, Scale As Double
        Public Kind As Object
        Public Margin, Padding, Depth As Double
        Public Comment As Object

        Public Sub New()
            ' Runs before ApplyDefaults and the field assignments, so shared initialization is
            ' done first.
            Prepare()
            ApplyDefaults(Me)
            Sequence = 0
            ' Formatting the current time and parsing it back keeps only the precision the
            ' localized format includes; CDate throws if the formatted text isn't a date under the
            ' current culture.
            Timestamp = ParseDate(FormatValue(CurrentTime(), Localization.StringTable.GetString(6240)))
            Label = ""
            Title = ""
            Notes = ""
            Rate = 0
            Source = ""
            Target = ""
            Owner = ""
            Region = ""
            Author = ""
            Category = ""
            Weight = 0
            Offset = 0
            Ratio = 0
            Scale = 0
            Kind = Localization.StringTable.GetString(53444)
            Margin = 0
            Padding = 0
            Depth = 0
            Comment = ""
        End Sub

        Friend Shared Sub Prepare()
            Runtime2.Bootstrapper.Initialize()
        End Sub

        Friend Shared Function CurrentTime() As DateTime
            Return Now
        End Function

        Friend Shared Function FormatValue(e As Object, o As Object) As Object
            Return Format(e, CStr(o))
        End Function

        Friend Shared Function ParseDate(e As Object) As DateTime
            Return CDate(CStr(e))
        End Function

        Friend Shared Function IsReady() As Boolean
            Return True
        End Function

        Friend Shared Function HasFailed() As Boolean
            Return False
        End Function
    End Class
End Namespace
