Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The strings of My Project/Resources.resx (My.Resources). Like the string table, each
    ''' entry holds its own name.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property F022() As String
            Get
                Return ResourceManager.GetString("F022")
            End Get
        End Property

        Friend ReadOnly Property F023() As String
            Get
                Return ResourceManager.GetString("F023")
            End Get
        End Property

        Friend ReadOnly Property F024() As String
            Get
                Return ResourceManager.GetString("F024")
            End Get
        End Property

        Friend ReadOnly Property F025() As String
            Get
                Return ResourceManager.GetString("F025")
            End Get
        End Property

        Friend ReadOnly Property F026() As String
            Get
                Return ResourceManager.GetString("F026")
            End Get
        End Property

        Friend ReadOnly Property F027() As String
            Get
                Return ResourceManager.GetString("F027")
            End Get
        End Property

        Friend ReadOnly Property F028() As String
            Get
                Return ResourceManager.GetString("F028")
            End Get
        End Property

        Friend ReadOnly Property F029() As String
            Get
                Return ResourceManager.GetString("F029")
            End Get
        End Property

        Friend ReadOnly Property F030() As String
            Get
                Return ResourceManager.GetString("F030")
            End Get
        End Property

        Friend ReadOnly Property F031() As String
            Get
                Return ResourceManager.GetString("F031")
            End Get
        End Property

        Friend ReadOnly Property F032() As String
            Get
                Return ResourceManager.GetString("F032")
            End Get
        End Property

        Friend ReadOnly Property F033() As String
            Get
                Return ResourceManager.GetString("F033")
            End Get
        End Property

        Friend ReadOnly Property F034() As String
            Get
                Return ResourceManager.GetString("F034")
            End Get
        End Property

        Friend ReadOnly Property F035() As String
            Get
                Return ResourceManager.GetString("F035")
            End Get
        End Property

        Friend ReadOnly Property F036() As String
            Get
                Return ResourceManager.GetString("F036")
            End Get
        End Property

        Friend ReadOnly Property F037() As String
            Get
                Return ResourceManager.GetString("F037")
            End Get
        End Property

        Friend ReadOnly Property F038() As String
            Get
                Return ResourceManager.GetString("F038")
            End Get
        End Property

        Friend ReadOnly Property F039() As String
            Get
                Return ResourceManager.GetString("F039")
            End Get
        End Property

        Friend ReadOnly Property F040() As String
            Get
                Return ResourceManager.GetString("F040")
            End Get
        End Property

        Friend ReadOnly Property F041() As String
            Get
                Return ResourceManager.GetString("F041")
            End Get
        End Property

        Friend ReadOnly Property F042() As String
            Get
                Return ResourceManager.GetString("F042")
            End Get
        End Property

        Friend ReadOnly Property F043() As String
            Get
                Return ResourceManager.GetString("F043")
            End Get
        End Property

        Friend ReadOnly Property F044() As String
            Get
                Return ResourceManager.GetString("F044")
            End Get
        End Property

        Friend ReadOnly Property F045() As String
            Get
                Return ResourceManager.GetString("F045")
            End Get
        End Property

        Friend ReadOnly Property F046() As String
            Get
                Return ResourceManager.GetString("F046")
            End Get
        End Property

        Friend ReadOnly Property F047() As String
            Get
                Return ResourceManager.GetString("F047")
            End Get
        End Property

        Friend ReadOnly Property F048() As String
            Get
                Return ResourceManager.GetString("F048")
            End Get
        End Property

        Friend ReadOnly Property F049() As String
            Get
                Return ResourceManager.GetString("F049")
            End Get
        End Property

        Friend ReadOnly Property F050() As String
            Get
                Return ResourceManager.GetString("F050")
            End Get
        End Property

        Friend ReadOnly Property F051() As String
            Get
                Return ResourceManager.GetString("F051")
            End Get
        End Property

        Friend ReadOnly Property F052() As String
            Get
                Return ResourceManager.GetString("F052")
            End Get
        End Property

        Friend ReadOnly Property F053() As String
            Get
                Return ResourceManager.GetString("F053")
            End Get
        End Property

        Friend ReadOnly Property F054() As String
            Get
                Return ResourceManager.GetString("F054")
            End Get
        End Property

        Friend ReadOnly Property F055() As String
            Get
                Return ResourceManager.GetString("F055")
            End Get
        End Property

        Friend ReadOnly Property F056() As String
            Get
                Return ResourceManager.GetString("F056")
            End Get
        End Property

        Friend ReadOnly Property F057() As String
            Get
                Return ResourceManager.GetString("F057")
            End Get
        End Property

        Friend ReadOnly Property F058() As String
            Get
                Return ResourceManager.GetString("F058")
            End Get
        End Property

        Friend ReadOnly Property F059() As String
            Get
                Return ResourceManager.GetString("F059")
            End Get
        End Property

        Friend ReadOnly Property F060() As String
            Get
                Return ResourceManager.GetString("F060")
            End Get
        End Property

        Friend ReadOnly Property F061() As String
            Get
                Return ResourceManager.GetString("F061")
            End Get
        End Property

        Friend ReadOnly Property F062() As String
            Get
                Return ResourceManager.GetString("F062")
            End Get
        End Property

        Friend ReadOnly Property F063() As String
            Get
                Return ResourceManager.GetString("F063")
            End Get
        End Property

        Friend ReadOnly Property F064() As String
            Get
                Return ResourceManager.GetString("F064")
            End Get
        End Property

        Friend ReadOnly Property F065() As String
            Get
                Return ResourceManager.GetString("F065")
            End Get
        End Property

        Friend ReadOnly Property F066() As String
            Get
                Return ResourceManager.GetString("F066")
            End Get
        End Property

        Friend ReadOnly Property F067() As String
            Get
                Return ResourceManager.GetString("F067")
            End Get
        End Property

        Friend ReadOnly Property F068() As String
            Get
                Return ResourceManager.GetString("F068")
            End Get
        End Property

        Friend ReadOnly Property F069() As String
            Get
                Return ResourceManager.GetString("F069")
            End Get
        End Property
    End Module
End Namespace
