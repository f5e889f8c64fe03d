' Stand-in support (not the maker's code): the folder the stand-ins read their seed data from
' and keep what they store in. It is the "data" folder beside the program (copied from
' stubs/data by the build); tests point it at a temporary copy.
Namespace TELTANORSystem.StandIns
    Public Module StandInData
        Private _dataFolder As String

        Public Property DataFolder As String
            Get
                If String.IsNullOrEmpty(_dataFolder) Then
                    _dataFolder = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
                End If
                Return _dataFolder
            End Get
            Set(value As String)
                _dataFolder = value
            End Set
        End Property

        ''' <summary>A path inside the data folder.</summary>
        Public Function DataPath(ParamArray parts() As String) As String
            Return IO.Path.Combine(DataFolder, IO.Path.Combine(parts))
        End Function
    End Module
End Namespace
