Namespace My.Resources

  ''' <summary>
  ''' The strings of My Project\Resources.resx, in the current UI culture unless Culture is set.
  ''' </summary>
  Friend Module Resources
    Private resourceMan As Global.System.Resources.ResourceManager
    Private resourceCulture As Global.System.Globalization.CultureInfo

    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
      Get
        If resourceMan Is Nothing Then
          resourceMan = New Global.System.Resources.ResourceManager("rateClick.Resources", GetType(Resources).Assembly)
        End If
        Return resourceMan
      End Get
    End Property

    Friend Property Culture() As Global.System.Globalization.CultureInfo
      Get
        Return resourceCulture
      End Get
      Set(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
      End Set
    End Property

    Friend ReadOnly Property sBtnPleaseWait() As String
      Get
        Return ResourceManager.GetString("sBtnPleaseWait", resourceCulture)
      End Get
    End Property

    Friend ReadOnly Property sBtnAddCompany() As String
      Get
        Return ResourceManager.GetString("sBtnAddCompany", resourceCulture)
      End Get
    End Property

    Friend ReadOnly Property sBtnSaveSettings() As String
      Get
        Return ResourceManager.GetString("sBtnSaveSettings", resourceCulture)
      End Get
    End Property

    Friend ReadOnly Property sSettingsSaved() As String
      Get
        Return ResourceManager.GetString("sSettingsSaved", resourceCulture)
      End Get
    End Property

    Friend ReadOnly Property exCannotConnectToCompany() As String
      Get
        Return ResourceManager.GetString("exCannotConnectToCompany", resourceCulture)
      End Get
    End Property

    Friend ReadOnly Property exSettingNotFound() As String
      Get
        Return ResourceManager.GetString("exSettingNotFound", resourceCulture)
      End Get
    End Property

    Friend ReadOnly Property exNoCompaniesDefined() As String
      Get
        Return ResourceManager.GetString("exNoCompaniesDefined", resourceCulture)
      End Get
    End Property

    Friend ReadOnly Property exCorruptSettings() As String
      Get
        Return ResourceManager.GetString("exCorruptSettings", resourceCulture)
      End Get
    End Property

    Friend ReadOnly Property exNoNoRateActionSelected() As String
      Get
        Return ResourceManager.GetString("exNoNoRateActionSelected", resourceCulture)
      End Get
    End Property

    Friend ReadOnly Property exInvalidRunTime() As String
      Get
        Return ResourceManager.GetString("exInvalidRunTime", resourceCulture)
      End Get
    End Property

    Friend ReadOnly Property exNoLanguageSelected() As String
      Get
        Return ResourceManager.GetString("exNoLanguageSelected", resourceCulture)
      End Get
    End Property

    Friend ReadOnly Property user_objects() As String
      Get
        Return ResourceManager.GetString("user_objects", resourceCulture)
      End Get
    End Property
  End Module
End Namespace
