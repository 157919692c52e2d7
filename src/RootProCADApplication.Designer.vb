Option Explicit On
Option Strict On
Imports System
Imports System.ComponentModel
Imports RootPro.RootProCAD


''' <summary>
''' RootProCADApplication クラス
''' </summary>
''' <remarks>
''' このクラスは RC のエントリー ポイントです
''' </remarks>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Applications.ProgrammingModel.dll", "9.0.0.0")> _
<CLSCompliant(False)> _
Partial Public NotInheritable Class RootProCADApplication
    Inherits RootPro.RootProCAD.ApplicationEntryPoint
    ''' <summary>
    ''' StartUp イベント
    ''' </summary>
    ''' <remarks>
    ''' Members should be added by using the code window.
    ''' </remarks>
    Public Event Startup As EventHandler

    ''' <summary>
    ''' Shutdown イベント
    ''' </summary>
    ''' <remarks>
    ''' Members should be added by using the code window.
    ''' </remarks>
    Public Event Shutdown As EventHandler

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' アドイン固有の読み込み処理
    ''' </summary>
    ''' <remarks>
    ''' RC 起動時に１度のみ読み込まれます。
    ''' </remarks>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Private Sub OnStartup()

    End Sub

    ''' <summary>
    ''' 読み込み処理
    ''' </summary>
    ''' <remarks>
    ''' Members safe to call while loading should be placed here.
    ''' </remarks>
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Protected Overrides Sub FinishInitialization()
        ' Base initialization runs first, so OnStartup and the Startup handlers, which
        ' register the macro commands, only run after it completes.
        MyBase.FinishInitialization()
        ' OnStartup runs before the Startup event, so add-in code placed there precedes the
        ' event handlers.
        Me.OnStartup()
        RaiseEvent Startup(Me, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' シャットダウン処理
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub OnShutdown()
        ' Shutdown handlers, which remove the macro commands, run before MyBase.OnShutdown,
        ' mirroring the startup order in reverse.
        RaiseEvent Shutdown(Me, System.EventArgs.Empty)
        MyBase.OnShutdown()

    End Sub

    ''' <summary>
    ''' 1 次クッキー (固有識別文字列)
    ''' </summary>
    ''' <value>プロジェクト名</value>
    ''' <remarks>
    ''' 1 次クッキーはアドインを読込む際に利用されます。
    ''' 同じ１次クッキーは二重にロードしません。
    ''' </remarks>
    <EditorBrowsable(EditorBrowsableState.Never)> _
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides ReadOnly Property PrimaryCookie() As String
        Get
            ' Must stay distinct from other add-ins' cookies, since a duplicate value is not
            ' loaded a second time.
            Return "RootProCADApplication"
        End Get
    End Property

End Class
