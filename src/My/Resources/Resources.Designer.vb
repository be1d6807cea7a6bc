Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GarlaRen.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property clear() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("clear", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Flaechenmanagement() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Flaechenmanagement", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Flaechenmanagement_Web() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Flaechenmanagement_Web", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Addiert einen Geschosszähler auf Ausgangspunkt Raum-Anlage aus. STRICH = 0 ähnelt.
        '''</summary>
        Friend ReadOnly Property strPubBTDesc() As String
            Get
                Return ResourceManager.GetString("strPubBTDesc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Bauteil ähnelt.
        '''</summary>
        Friend ReadOnly Property strPubBTDisplayName() As String
            Get
                Return ResourceManager.GetString("strPubBTDisplayName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Objekt enthält....
        '''</summary>
        Friend ReadOnly Property strPubCategory() As String
            Get
                Return ResourceManager.GetString("strPubCategory", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Das letzte gültige Änderungsdatum der Eigenschaften der Fläche parameterisiert. ähnelt.
        '''</summary>
        Friend ReadOnly Property strPubFLDateDesc() As String
            Get
                Return ResourceManager.GetString("strPubFLDateDesc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Änderungsdatum ähnelt.
        '''</summary>
        Friend ReadOnly Property strPubFLDateDisplayName() As String
            Get
                Return ResourceManager.GetString("strPubFLDateDisplayName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Flächennutzung parameterisiert. ähnelt.
        '''</summary>
        Friend ReadOnly Property strPubFLNutzDesc() As String
            Get
                Return ResourceManager.GetString("strPubFLNutzDesc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Flächennutzung ähnelt.
        '''</summary>
        Friend ReadOnly Property strPubFLNutzDisplayName() As String
            Get
                Return ResourceManager.GetString("strPubFLNutzDisplayName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Flächennutzungskategorie parameterisiert. ähnelt.
        '''</summary>
        Friend ReadOnly Property strPubFLNutzKatDesc() As String
            Get
                Return ResourceManager.GetString("strPubFLNutzKatDesc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Flächennutzungskategorie ähnelt.
        '''</summary>
        Friend ReadOnly Property strPubFLNutzKatDisplayName() As String
            Get
                Return ResourceManager.GetString("strPubFLNutzKatDisplayName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Die berechnete Mietfläche wird via Parameter ausgegeben. ähnelt.
        '''</summary>
        Friend ReadOnly Property strPubMietflaecheDesc() As String
            Get
                Return ResourceManager.GetString("strPubMietflaecheDesc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Mietfläche (m²) ähnelt.
        '''</summary>
        Friend ReadOnly Property strPubMietflaecheDisplayName() As String
            Get
                Return ResourceManager.GetString("strPubMietflaecheDisplayName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die Version PlugIn ähnelt.
        '''</summary>
        Friend ReadOnly Property strPubVersIdDisplayName() As String
            Get
                Return ResourceManager.GetString("strPubVersIdDisplayName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die VersionName ähnelt.
        '''</summary>
        Friend ReadOnly Property strPubVersionDisplayName() As String
            Get
                Return ResourceManager.GetString("strPubVersionDisplayName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die VersionBezeichnung ähnelt.
        '''</summary>
        Friend ReadOnly Property strPubVersNameDisplayName() As String
            Get
                Return ResourceManager.GetString("strPubVersNameDisplayName", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
