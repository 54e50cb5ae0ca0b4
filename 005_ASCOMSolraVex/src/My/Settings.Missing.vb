' Settings the built files read that Settings.Designer.vb does not hold.

Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' User-scoped, so each user keeps their own value, and Save writes it to that user's
        ''' settings; until a value has been stored, reads return the attribute's default.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_MapPoint_FileName() As String
            Get
                ' The indexer finds the setting by this exact key; a key that differs from the
                ' property name raises SettingsPropertyNotFoundException, so a rename has to
                ' change the property and both strings together.
                Return CType(Me("Def_MapPoint_FileName"), String)
            End Get
            Set
                ' Assigning through the indexer raises SettingChanging, which a handler can
                ' cancel, then PropertyChanged; the new value stays in memory until Save runs.
                Me("Def_MapPoint_FileName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Reg_Email() As String
            Get
                ' The indexer hands back Object; CType turns it back into the property's String
                ' type.
                Return CType(Me("Def_Reg_Email"), String)
            End Get
            Set
                Me("Def_Reg_Email") = value
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as the settings above: the property name, the getter key and the setter key
        ''' must all agree.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Reg_Address() As String
            Get
                Return CType(Me("Def_Reg_Address"), String)
            End Get
            Set
                ' Before any save, MySettings_SettingsSaving reassigns every value, so this
                ' setting is written even when it was only read.
                Me("Def_Reg_Address") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Reg_FullName() As String
            Get
                ' Reading a setting for the first time makes the provider load all values at once,
                ' not only this one.
                Return CType(Me("Def_Reg_FullName"), String)
            End Get
            Set
                Me("Def_Reg_FullName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Reg_GoggleMapLink() As String
            Get
                ' The name is used as it stands: renaming it changes the key and orphans any value
                ' already saved under the old one.
                Return CType(Me("Def_Reg_GoggleMapLink"), String)
            End Get
            Set
                Me("Def_Reg_GoggleMapLink") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Reg_SkyPeId() As String
            Get
                ' A value saved under this key comes back on the next start only if the key is
                ' unchanged.
                Return CType(Me("Def_Reg_SkyPeId"), String)
            End Get
            Set
                Me("Def_Reg_SkyPeId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Reg_Telephone() As String
            Get
                Return CType(Me("Def_Reg_Telephone"), String)
            End Get
            Set
                ' Setting a null here stores null; the getter then returns Nothing rather than the
                ' default.
                Me("Def_Reg_Telephone") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Reg_Country() As String
            Get
                ' Like the other settings here, no check is made on the text, so any string is
                ' accepted.
                Return CType(Me("Def_Reg_Country"), String)
            End Get
            Set
                Me("Def_Reg_Country") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Reg_DomeType() As String
            Get
                ' Plain string; callers that expect fixed choices must check the text themselves.
                Return CType(Me("Def_Reg_DomeType"), String)
            End Get
            Set
                Me("Def_Reg_DomeType") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Reg_CardType() As String
            Get
                Return CType(Me("Def_Reg_CardType"), String)
            End Get
            Set
                ' No check happens at this level; whatever string the caller passes is stored and
                ' later saved.
                Me("Def_Reg_CardType") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Reg_MountType() As String
            Get
                Return CType(Me("Def_Reg_MountType"), String)
            End Get
            Set
                Me("Def_Reg_MountType") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Reg_Telescope() As String
            Get
                ' The getter converts with CType only; it neither trims nor checks the text.
                Return CType(Me("Def_Reg_Telescope"), String)
            End Get
            Set
                Me("Def_Reg_Telescope") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Def_Reg_SkyAtlas() As String
            Get
                Return CType(Me("Def_Reg_SkyAtlas"), String)
            End Get
            Set
                ' Like every setter here, this changes only the in-memory value until Save is
                ' called.
                Me("Def_Reg_SkyAtlas") = value
            End Set
        End Property

    End Class

End Namespace
