Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class RES_program
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
        End Sub
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("syrora.Setup.RES_program", GetType(RES_program).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property AllplStart() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("AllplStart", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property syrora_ScribbleEXE() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("syrora_ScribbleEXE", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property syrora_ScribblePDF() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("syrora_ScribblePDF", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property CoolXPProgress() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CoolXPProgress", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property CoolXPTabStrip() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CoolXPTabStrip", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property CoolXPText() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CoolXPText", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property dao360() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("dao360", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property Email() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Email", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property janGraphics() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("janGraphics", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property mapi32() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("mapi32", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property Mauszeiger_blau() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Mauszeiger_blau", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property Mauszeiger_gruen() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Mauszeiger_gruen", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property Mauszeiger_rot() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Mauszeiger_rot", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property mscomct2() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("mscomct2", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property mscomctl() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("mscomctl", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property msmapi32() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("msmapi32", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property msvbvm50() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("msvbvm50", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property Notiz_weiss() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Notiz_weiss", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property sevClb20() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("sevClb20", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property sevDataGrid2() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("sevDataGrid2", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property sevImLib() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("sevImLib", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property version() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("version", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Byte[].
        '''</summary>
        Friend Shared ReadOnly Property wizard() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("wizard", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
    End Class
End Namespace
