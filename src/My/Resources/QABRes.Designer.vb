Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class QABRes

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("QuickAccessBar.QABRes", GetType(QABRes).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property ClickOptions() As String
            Get
                Return ResourceManager.GetString("ClickOptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Close_Caption() As String
            Get
                Return ResourceManager.GetString("Close_Caption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Close_Text() As String
            Get
                Return ResourceManager.GetString("Close_Text", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CP_Caption() As String
            Get
                Return ResourceManager.GetString("CP_Caption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MD_Caption() As String
            Get
                Return ResourceManager.GetString("MD_Caption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MemFree() As String
            Get
                Return ResourceManager.GetString("MemFree", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MemTotal() As String
            Get
                Return ResourceManager.GetString("MemTotal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ML_Caption() As String
            Get
                Return ResourceManager.GetString("ML_Caption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MM_Caption() As String
            Get
                Return ResourceManager.GetString("MM_Caption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MP_Caption() As String
            Get
                Return ResourceManager.GetString("MP_Caption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MV_Caption() As String
            Get
                Return ResourceManager.GetString("MV_Caption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewVersionText() As String
            Get
                Return ResourceManager.GetString("NewVersionText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewVersionTitle() As String
            Get
                Return ResourceManager.GetString("NewVersionTitle", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RB_Caption() As String
            Get
                Return ResourceManager.GetString("RB_Caption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SearchOnlineText() As String
            Get
                Return ResourceManager.GetString("SearchOnlineText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SearchOnlineTitle() As String
            Get
                Return ResourceManager.GetString("SearchOnlineTitle", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
