Option Strict On
Option Explicit On


<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"),  _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
Friend NotInheritable Class Settings
    Inherits Global.System.Configuration.ApplicationSettingsBase
    
    Private Shared defaultInstance As Settings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings()),Settings)
    
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
    
    Public Shared ReadOnly Property [Default]() As Settings
        Get
            
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
            Return defaultInstance
        End Get
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("För fontinstallation, tryck på Nästa")>  _
    Public Property FontInstMsg1() As String
        Get
            Return CType(Me("FontInstMsg1"),String)
        End Get
        Set
            Me("FontInstMsg1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Välj ett alternativ, tryck på Nästa")>  _
    Public Property SelectInst2() As String
        Get
            Return CType(Me("SelectInst2"),String)
        End Get
        Set
            Me("SelectInst2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Välj typ av installation till höger, tryck på Nästa")>  _
    Public Property SelectInst1() As String
        Get
            Return CType(Me("SelectInst1"),String)
        End Get
        Set
            Me("SelectInst1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Installationen klar, tryck på Avsluta")>  _
    Public Property FinishedMsg() As String
        Get
            Return CType(Me("FinishedMsg"),String)
        End Get
        Set
            Me("FinishedMsg") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Installera fonten i fönstret fonts, tryck Nästa")>  _
    Public Property FontInstMsg2() As String
        Get
            Return CType(Me("FontInstMsg2"),String)
        End Get
        Set
            Me("FontInstMsg2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Ctrl-panelen/fonts öppnas. Installera fonten och avluta Ctrl-panelen"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))>  _
    Public Property FontInstMsg3() As String
        Get
            Return CType(Me("FontInstMsg3"),String)
        End Get
        Set
            Me("FontInstMsg3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("""Fonts"" öppnas.Högerklicka och installera. Stäng ""Fonts"""&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10))>  _
    Public Property FontInstMsg4() As String
        Get
            Return CType(Me("FontInstMsg4"),String)
        End Get
        Set
            Me("FontInstMsg4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Braille")>  _
    Public Property Printer00() As String
        Get
            Return CType(Me("Printer00"),String)
        End Get
        Set
            Me("Printer00") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Basic")>  _
    Public Property Printer01() As String
        Get
            Return CType(Me("Printer01"),String)
        End Get
        Set
            Me("Printer01") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Basic III")>  _
    Public Property Printer02() As String
        Get
            Return CType(Me("Printer02"),String)
        End Get
        Set
            Me("Printer02") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Basic IV")>  _
    Public Property Printer03() As String
        Get
            Return CType(Me("Printer03"),String)
        End Get
        Set
            Me("Printer03") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Everest")>  _
    Public Property Printer04() As String
        Get
            Return CType(Me("Printer04"),String)
        End Get
        Set
            Me("Printer04") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Everest IV")>  _
    Public Property Printer06() As String
        Get
            Return CType(Me("Printer06"),String)
        End Get
        Set
            Me("Printer06") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Index 4x4 III")>  _
    Public Property Printer07() As String
        Get
            Return CType(Me("Printer07"),String)
        End Get
        Set
            Me("Printer07") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Braillo 200")>  _
    Public Property Printer10() As String
        Get
            Return CType(Me("Printer10"),String)
        End Get
        Set
            Me("Printer10") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Braillo 400")>  _
    Public Property Printer11() As String
        Get
            Return CType(Me("Printer11"),String)
        End Get
        Set
            Me("Printer11") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("PEF")>  _
    Public Property Printer12() As String
        Get
            Return CType(Me("Printer12"),String)
        End Get
        Set
            Me("Printer12") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Printer13() As String
        Get
            Return CType(Me("Printer13"),String)
        End Get
        Set
            Me("Printer13") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Printer14() As String
        Get
            Return CType(Me("Printer14"),String)
        End Get
        Set
            Me("Printer14") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Printer16() As String
        Get
            Return CType(Me("Printer16"),String)
        End Get
        Set
            Me("Printer16") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Välj språk, börja installationen, tryck på Nästa")>  _
    Public Property StartMsg1() As String
        Get
            Return CType(Me("StartMsg1"),String)
        End Get
        Set
            Me("StartMsg1") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Everest III")>  _
    Public Property Printer05() As String
        Get
            Return CType(Me("Printer05"),String)
        End Get
        Set
            Me("Printer05") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property Printer15() As String
        Get
            Return CType(Me("Printer15"),String)
        End Get
        Set
            Me("Printer15") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Braille Box IV")>  _
    Public Property Printer08() As String
        Get
            Return CType(Me("Printer08"),String)
        End Get
        Set
            Me("Printer08") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("4Waves PRO")>  _
    Public Property Printer09() As String
        Get
            Return CType(Me("Printer09"),String)
        End Get
        Set
            Me("Printer09") = value
        End Set
    End Property
End Class

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.CXSetup.Settings
            Get
                Return Global.CXSetup.Settings.Default
            End Get
        End Property
    End Module
End Namespace
