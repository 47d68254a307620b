' Wraps one Win32_DiskDrive instance from the root\CimV2 WMI namespace as a designer-friendly
' component with typed, read-only properties. It also offers shared methods that enumerate or
' create such instances. Every property getter reads from curObj. That field points either at a
' ManagementObject bound by path (optionally through a scope and get options) or at a
' ManagementBaseObject handed in as an embedded object. The numeric, Boolean, date and enum
' getters fall back to zero, False, DateTime.MinValue or an enum's NULL_ENUM_VALUE when the WMI
' value is absent. The paired Is...Null properties and the private ShouldSerialize... functions
' let WMIValueTypeConverter show those absent values as blank in a property grid. GetInstances and
' CreateInstance take their scope from the argument first, then StaticScope, then a fresh
' root\CimV2 scope, and DiskDriveCollection wraps each result as it is read.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

Namespace ROOT.CIMV2.Win32
    
    '''<summary>
    '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
    '''</summary>
    Public Class DiskDrive
        Inherits System.ComponentModel.Component
        
        ''' <summary>
        ''' Exposes the double-underscore WMI system properties of the same object curObj points at.
        ''' Every constructor path builds it right after choosing that object, so it never refers to
        ''' a different instance than the typed getters.
        ''' </summary>
        Private PrivateSystemProperties As ManagementSystemProperties
        
        ''' <summary>
        ''' Filled only by the path-based constructors and the ManagementObject constructor. Scope,
        ''' Path, CommitObject, Reset, SetPowerState and Delete act through it, so it stays Nothing
        ''' when the wrapper was built from an embedded ManagementBaseObject.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementObject
        
        ''' <summary>
        ''' Backing value for AutoCommit. Initialize sets it to True before any object is attached,
        ''' and only the AutoCommit setter changes it afterwards.
        ''' </summary>
        Private AutoCommitProp As Boolean
        
        ''' <summary>
        ''' Holds the object given to the ManagementBaseObject constructor. Such an object is
        ''' treated as having no path or scope of its own, so the path-based members leave it alone.
        ''' </summary>
        Private embeddedObj As System.Management.ManagementBaseObject
        
        ''' <summary>
        ''' The single object every typed getter indexes by WMI property name. It points at
        ''' PrivateLateBoundObject or embeddedObj, whichever the constructor filled, so the getters
        ''' need no mode check.
        ''' </summary>
        Private curObj As System.Management.ManagementBaseObject
        
        ''' <summary>
        ''' Becomes True only after the ManagementBaseObject constructor accepts its argument.
        ''' Scope, Path, CommitObject, Reset and SetPowerState test it so they never touch the unset
        ''' PrivateLateBoundObject in embedded mode.
        ''' </summary>
        Private isEmbedded As Boolean
        
        ''' <summary>
        ''' Namespace that CreateInstance puts on a new scope when StaticScope has not been set.
        ''' </summary>
        Private Shared CreatedWmiNamespace As String = "root\CimV2"
        
        ''' <summary>
        ''' Fallback answer of ManagementClassName and the class path that CreateInstance spawns
        ''' from. Class checks compare against ManagementClassName case-insensitively, so casing
        ''' differences from WMI do not matter.
        ''' </summary>
        Private Shared CreatedClassName As String = "Win32_DiskDrive"
        
        ''' <summary>
        ''' Shared by every DiskDrive in the process. When set, GetInstances and CreateInstance use
        ''' it whenever no scope is passed, instead of building a default local scope. Nothing in
        ''' the class synchronizes reads and writes of it.
        ''' </summary>
        Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
        
        '''<summary>
        '''  Se crea un nuevo objeto Win32_DiskDrive .
        '''</summary>
        Public Sub New()
            MyBase.New
            ' With a Nothing path, InitializeObject skips the class check and attaches an unbound
            ' ManagementObject. The typed properties have no instance behind them until Path (and
            ' possibly Scope) is assigned.
            InitializeObject(Nothing, Nothing, Nothing)
        End Sub
        
        '''<summary>
        '''  Se crea un nuevo objeto Win32_DiskDrive .
        '''</summary>
        Public Sub New(ByVal keyDeviceID As String)
            MyBase.New
            ' ConstructPath produces a path whose class name already matches, so the class check
            ' in InitializeObject passes without a round trip to WMI. The drive itself is only
            ' contacted when the object is first read.
            InitializeObject(Nothing, New System.Management.ManagementPath(DiskDrive.ConstructPath(keyDeviceID)), Nothing)
        End Sub
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyDeviceID As String)
            MyBase.New
            ' Same as the key-only overload, but the instance is resolved through the given scope
            ' instead of a default one. A Nothing scope behaves like the key-only constructor.
            InitializeObject(mgmtScope, New System.Management.ManagementPath(DiskDrive.ConstructPath(keyDeviceID)), Nothing)
        End Sub
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
            MyBase.New
            ' getOptions is kept on the ManagementObject and governs how it is later retrieved. A
            ' path naming an unrelated class makes InitializeObject throw ArgumentException, and
            ' no object is attached.
            InitializeObject(Nothing, path, getOptions)
        End Sub
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
            MyBase.New
            ' Scope and path are both forwarded. The class check may have to fetch the object
            ' through this scope when the path's class name is not Win32_DiskDrive.
            InitializeObject(mgmtScope, path, Nothing)
        End Sub
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Sub New(ByVal path As System.Management.ManagementPath)
            MyBase.New
            ' Uses the default scope and default get options. The path is still validated by
            ' InitializeObject before it is bound.
            InitializeObject(Nothing, path, Nothing)
        End Sub
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
            MyBase.New
            ' Most general path-based constructor; the shorter overloads pass Nothing for the
            ' parts they omit.
            InitializeObject(mgmtScope, path, getOptions)
        End Sub
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Sub New(ByVal theObject As System.Management.ManagementObject)
            MyBase.New
            ' Initialize runs first, so AutoCommit and isEmbedded hold their defaults before the
            ' object is checked and attached.
            Initialize
            ' Accepts the object when its __CLASS is Win32_DiskDrive or when its __DERIVATION
            ' lists that class. An instance of a derived WMI class is therefore wrapped as well.
            If (CheckIfProperClass(theObject) = True) Then
                PrivateLateBoundObject = theObject
                PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
                ' Bound mode: PrivateLateBoundObject and curObj are the same object, and
                ' isEmbedded stays False, so scope, path, commit and method calls all work.
                curObj = PrivateLateBoundObject
            Else
                Throw New System.ArgumentException("El nombre de clase no coincide.")
            End If
        End Sub
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
            MyBase.New
            Initialize
            ' An argument whose compile-time type is ManagementObject binds to the previous
            ' constructor. A value typed only as ManagementBaseObject arrives here and is treated
            ' as embedded, even if at run time it is a ManagementObject.
            If (CheckIfProperClass(theObject) = True) Then
                embeddedObj = theObject
                PrivateSystemProperties = New ManagementSystemProperties(theObject)
                curObj = embeddedObj
                ' From here on, Scope and Path return Nothing, their setters do nothing,
                ' CommitObject does nothing, and Reset and SetPowerState return 0 without calling
                ' WMI.
                isEmbedded = True
            Else
                Throw New System.ArgumentException("El nombre de clase no coincide.")
            End If
        End Sub
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property OriginatingNamespace() As String
            Get
                ' Fixed text; unlike ManagementClassName, it never consults the wrapped object.
                Return "root\CimV2"
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property ManagementClassName() As String
            Get
                ' Prefers the live object's __CLASS, so a wrapped subclass instance reports its
                ' own class name. It falls back to Win32_DiskDrive when no object is attached yet
                ' (as during construction), when the object has no class path, or when __CLASS
                ' comes back Nothing or empty.
                Dim strRet As String = CreatedClassName
                If (Not (curObj) Is Nothing) Then
                    If (Not (curObj.ClassPath) Is Nothing) Then
                        strRet = CType(curObj("__CLASS"),String)
                        If ((strRet Is Nothing)  _
                                    OrElse (strRet Is String.Empty)) Then
                            strRet = CreatedClassName
                        End If
                    End If
                End If
                Return strRet
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property SystemProperties() As ManagementSystemProperties
            Get
                Return PrivateSystemProperties
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
            Get
                ' Gives callers the raw WMI object for properties or methods this wrapper does not
                ' expose. In embedded mode it is the embedded object, not Nothing.
                Return curObj
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public Property Scope() As System.Management.ManagementScope
            Get
                ' An embedded object has no scope here, so Nothing is returned rather than
                ' dereferencing the unset bound object.
                If (isEmbedded = false) Then
                    Return PrivateLateBoundObject.Scope
                Else
                    Return Nothing
                End If
            End Get
            Set
                ' In embedded mode the assignment is silently ignored; no exception tells the
                ' caller the scope was not applied.
                If (isEmbedded = false) Then
                    PrivateLateBoundObject.Scope = value
                End If
            End Set
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public Property AutoCommit() As Boolean
            Get
                Return AutoCommitProp
            End Get
            Set
                AutoCommitProp = value
            End Set
        End Property
        
        <Browsable(true)>  _
        Public Property Path() As System.Management.ManagementPath
            Get
                If (isEmbedded = false) Then
                    ' For a wrapper built with no path, this returns the ManagementObject's own
                    ' path value, which names no instance yet.
                    Return PrivateLateBoundObject.Path
                Else
                    Return Nothing
                End If
            End Get
            Set
                If (isEmbedded = false) Then
                    ' Validates before assigning. A path whose class name matches passes at once.
                    ' Any other path is bound to a temporary object through a Nothing scope and
                    ' judged by its __CLASS and __DERIVATION. A mismatch throws here, so the
                    ' current path stays in place.
                    If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                        Throw New System.ArgumentException("El nombre de clase no coincide.")
                    End If
                    ' Assigned only after validation, so a rejected path never reaches the
                    ' underlying ManagementObject.
                    PrivateLateBoundObject.Path = value
                End If
            End Set
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public Shared Property StaticScope() As System.Management.ManagementScope
            Get
                Return statMgmtScope
            End Get
            Set
                ' Changing it affects every later GetInstances or CreateInstance call that passes
                ' no scope, for all DiskDrive users in the process. Wrappers that already exist
                ' keep the scope they were created with.
                statMgmtScope = value
            End Set
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsAvailabilityNull() As Boolean
            Get
                ' Availability returns 0 (NULL_ENUM_VALUE) when the value is missing, so this flag
                ' is how callers tell "not reported" apart. ShouldSerializeAvailability reads it
                ' too.
                If (curObj("Availability") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La disponibilidad y estado del dispositivo. Por ejemplo, la propiedad disponibilidad, indica qu"& _ 
            "e el dispositivo está en funcionamiento y tiene energía total (valor=3), o se en"& _ 
            "cuentra en un estado de aviso (4), prueba (5), degradado (10) o ahorro de energí"& _ 
            "a (valores 13-15 y 17). En relación con los estados de ahorro de energía, éstos "& _ 
            "se definen como sigue: Valor 13 (""Power Save - Unknown"") indica que se sabe que "& _ 
            "el dispositivo está en un modo de ahorro de energía, pero se desconoce su estado"& _ 
            " exacto en este modo; 14 (""Power Save - Low Power Mode"") indica que el dispositi"& _ 
            "vo está en un estado de  ahorro de energía, pero sigue funcionando y puede exhib"& _ 
            "ir una baja de rendimiento;  15 (""Power Save - Standby"") describe que el sistema n"& _ 
            "o está en funcionamiento, pero que se podría poner en operación ""rápidamente""; y"& _ 
            " valor 17 (""Power Save - Warning"") indica que el equipo está en un estado de aviso"& _ 
            ", aunque está también en modo de ahorro de energía.")>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        Public ReadOnly Property Availability() As AvailabilityValues
            Get
                ' A missing value maps to 0, which AvailabilityValues names NULL_ENUM_VALUE. A
                ' present value goes through Convert.ToInt32 before the enum cast, so any numeric
                ' type WMI boxed is accepted. A number with no listed member still comes back as
                ' an unnamed enum value rather than failing.
                If (curObj("Availability") Is Nothing) Then
                    Return CType(Convert.ToInt32(0),AvailabilityValues)
                Else
                    Return CType(Convert.ToInt32(curObj("Availability")),AvailabilityValues)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsBytesPerSectorNull() As Boolean
            Get
                ' Separates an absent BytesPerSector from a reported one, since the getter returns
                ' 0 in the absent case.
                If (curObj("BytesPerSector") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <Description("La propiedad BytesPerSector indica el número de bytes de cada sector para la un"& _ 
            "idad física de disco."&vbLf &"Ejemplo: 512")>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        Public ReadOnly Property BytesPerSector() As UInteger
            Get
                ' A missing value reads as 0, which callers cannot tell from a reported 0 unless
                ' they check IsBytesPerSectorNull. Under Option Strict Off, CType converts the
                ' boxed WMI number to UInteger.
                If (curObj("BytesPerSector") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("BytesPerSector"),UInteger)
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <Description("Capacidades del dispositivo de accesoa medios. Por ejemplo, el dispositivo pued"& _ 
            "e ser compatible con ""Random Access"", medios extraíbles y ""Automatic Cleaning"". E"& _ 
            "n este caso, los valores 3, 7 y 9 se escribirán en la matriz. "&vbLf &"Varios de los valores en"& _ 
            "umerados requeridos necesitan alguna explicación: 1) Valor 11, Supports Dual Sid"& _ 
            "ed Media, distingue entre un dispositivo al que se puede obtener acceso por los "& _ 
            "dos lados del medio de doble lado y, un dispositivo que lee sólo un lado y requi"& _ 
            "ere que se de la vuelta al medio; y, 2) Valor 12, Predismount Eject Not Required"& _ 
            ", indica que el medio no tiene que ser expulsado explícitamente del dispositivo "& _ 
            "antes de que un PickerElement obtenga acceso a él.")>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property Capabilities() As CapabilitiesValues()
            Get
                ' Reads the WMI value as a plain Array, so the boxed element type does not matter.
                ' A missing array yields Nothing, not an empty array, so callers must check for
                ' Nothing before reading Length.
                Dim arrEnumVals As System.Array = CType(curObj("Capabilities"),System.Array)
                If (arrEnumVals Is Nothing) Then
                    Return Nothing
                End If
                ' In VB the bound is the upper index, so the result has exactly as many slots as
                ' the source. An empty source gives an upper bound of -1, that is, an empty
                ' result.
                Dim arrToReturn(arrEnumVals.Length - 1) As CapabilitiesValues
                Dim i As Integer = 0
                i = 0
                Do While (i < arrEnumVals.Length)
                    ' Each element is widened through Convert.ToInt32 before the enum cast. For
                    ' example, a source of {3, 7, 9} becomes Acceso_aleatorio,
                    ' Acepta_medios_extraíbles and Limpieza_automática, in the same order.
                    arrToReturn(i) = CType(Convert.ToInt32(arrEnumVals.GetValue(i)),CapabilitiesValues)
                    i = (i + 1)
                Loop
                Return arrToReturn
            End Get
        End Property
        
        <Browsable(true)>  _
        <Description("Una matriz de cadenas de forma libre proporcionando  explicaciones más detalla"& _ 
            "das para cualquiera de las  características de dispositivo de acceso indicadas e"& _ 
            "n la matriz de capacidades. Nota, cada entrada a esta matriz está relacionada co"& _ 
            "n la entrada en la matriz de capacidades ubicada en el mismo índice.")>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property CapabilityDescriptions() As String()
            Get
                ' Returned straight from WMI with no conversion. Per the attached description,
                ' index i explains Capabilities element i. A missing value gives Nothing.
                Return CType(curObj("CapabilityDescriptions"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        <Description("La propiedad Caption es una descripción textual breve (cadena de una línea) del "& _ 
            "objeto.")>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property Caption() As String
            Get
                ' String getters return the stored value as is; an absent property gives Nothing,
                ' not an empty string.
                Return CType(curObj("Caption"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        <Description("Una cadena de formato libre indicando el algoritmo o herramienta que el dispositi"& _ 
            "vo utiliza para admitir la compresión. Si no se puede o no se desea describir  la"& _ 
            " combinación (puede que no se conozca), se recomienda usar las siguientes palabra"& _ 
            "s: ""Unknown"" para representar que no se conoce si el dispositivo es compatible con l"& _ 
            "as capacidades de compresión o no,  ""Compressed"" para representar que el dispositi"& _ 
            "vo es compatible con las capacidades de compresión pero que su combinación de co"& _ 
            "mpresión no sea conocida o no revelada, y ""Not compressed"" para representar que e"& _ 
            "l dispositivo no es compatible con las capacidades de compresión.")>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property CompressionMethod() As String
            Get
                Return CType(curObj("CompressionMethod"),String)
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsConfigManagerErrorCodeNull() As Boolean
            Get
                ' Lets callers see that ConfigManagerErrorCode was not reported, instead of
                ' relying on the sentinel 32 that the typed getter returns.
                If (curObj("ConfigManagerErrorCode") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <Description("Indica el código de error del Administrador de configuraciones de Win32. Los va"& _ 
            "lores siguientes pueden ser devueltos: "&vbLf &"0"&vbTab &"Este dispositivo funciona correctamen"& _ 
            "te. "&vbLf &"1"&vbTab &"Este dispositivo no está configurado correctamente. "&vbLf &"2"&vbTab &"Windows"& _ 
            " no puede cargar el controlador para este dispositivo. "&vbLf &"3"&vbTab &"El controlador de este dispositivo puede"& _ 
            " estar dañado o le falta memoria o recursos a su sistema. "&vbLf &"4"&vbTab &"Este dispositivo no funciona corr"& _ 
            "ectamente. Uno de sus controladores o el Registro pueden estar dañados. "&vbLf &"5"&vbTab &"El controlador de e"& _ 
            "ste dispositivo necesita un recurso que Windows no puede administrar. "&vbLf &"6"&vbTab &"La configuración de inic"& _ 
            "io de este dispositivo entra en conflicto con otros dispositivos. "&vbLf &"7"&vbTab &"No se puede filtrar. "&vbLf &"8"&vbTab &"Falta el"& _ 
            " cargador de controlador del dispositivo. "&vbLf &"9"&vbTab &"Este dispositivo no funciona correctamente porque el firmware de"& _ 
            " control está informando incorrectamente acerca de los recursos del dispositivo. "&vbLf &"10"&vbTab &"El dispositivo no puede se iniciar. "&vbLf &"11"&vbTab &"Error en el dispositivo. "&vbLf &"12"&vbTab &"Este dispositivo no puede encontrar "& _ 
            "recursos libres suficientes para utilizar. "&vbLf &"13"&vbTab &"Windows no puede comprobar los recursos de este dispo"& _ 
            "sitivo. "&vbLf &"14"&vbTab &"Este dispositivo no funcionará correctamente hasta que reinicie su equipo. "&vbLf &"15"&vbTab &"E"& _ 
            "ste dispositivo no funciona correctamente porque hay un posible problema de enum"& _ 
            "eración. "&vbLf &"16"&vbTab &"Windows no puede identificar todos los recursos que utiliza este dispositiv"& _ 
            "o. "&vbLf &"17"&vbTab &"Este dispositivo está solicitando un tipo de recurso desconocido. "&vbLf &"18"&vbTab &"Vuelva a instalar los controlador"& _ 
            "es de este dispositivo "&vbLf &"19"&vbTab &"Su registro debe estar dañado. "&vbLf &"20"&vbTab &"Error al utilizar el cargador VxD. "&vbLf &"21"&vbTab &"Error del sistema: intente cambiar"& _ 
            " el controlador de este dispositivo. Si esto no funciona, consulte la documentaci"& _ 
            "ón de hardware. Windows está quitando este dispositivo. "&vbLf &"22"&vbTab &"Este dispositivo está deshabilitad"& _ 
            "o. "&vbLf &"23"&vbTab &"Error del sistema: intente cambiar el controlador de este dispositivo. Si es"& _ 
            "to no funciona, consulte la documentación de hardware. "&vbLf &"24"&vbTab &"Este dispositivo no está presente, no"& _ 
            " funciona correctamente o no tiene todos los controladores instalados. "&vbLf &"25"&vbTab &"Windows aún está instalando est"& _ 
            "e dispositivo. "&vbLf &"26"&vbTab &"Windows aún está instalando este dispositivo. "&vbLf &"27"&vbTab &"Este dispositivo n"& _ 
            "o tiene una configuración de registro válida. "&vbLf &"28"&vbTab &"Los controladores de este dispositivo no están instala"& _ 
            "dos. "&vbLf &"29"&vbTab &"Este dispositivo está deshabilitado porque el firmware no proporcionó los recurs"& _ 
            "os requeridos. "&vbLf &"30"&vbTab &"Este dispositivo está utilizando una recurso de solicitud de interrupción (IRQ) que"& _ 
            " ya está utilizando otro dispositivo. "&vbLf &"31"&vbTab &"Este dispositivo no funciona correctamente porq"& _ 
            "ue Windows no puede cargar los controladores requeridos.")>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        Public ReadOnly Property ConfigManagerErrorCode() As ConfigManagerErrorCodeValues
            Get
                ' An absent code maps to 32, the NULL_ENUM_VALUE of ConfigManagerErrorCodeValues,
                ' and not to 0, because 0 already names a working device. A drive that reports
                ' nothing therefore never reads as healthy.
                If (curObj("ConfigManagerErrorCode") Is Nothing) Then
                    Return CType(Convert.ToInt32(32),ConfigManagerErrorCodeValues)
                Else
                    Return CType(Convert.ToInt32(curObj("ConfigManagerErrorCode")),ConfigManagerErrorCodeValues)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsConfigManagerUserConfigNull() As Boolean
            Get
                ' Needed because ConfigManagerUserConfig turns an absent value into False, which
                ' looks the same as a reported False.
                If (curObj("ConfigManagerUserConfig") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("Indica si el dispositivo utiliza una configuración predefinida por el usuario.")>  _
        Public ReadOnly Property ConfigManagerUserConfig() As Boolean
            Get
                ' Convert.ToBoolean(0) is False, so a missing flag reads as False. Present values
                ' are converted by CType from the boxed WMI Boolean.
                If (curObj("ConfigManagerUserConfig") Is Nothing) Then
                    Return Convert.ToBoolean(0)
                Else
                    Return CType(curObj("ConfigManagerUserConfig"),Boolean)
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <Description("CreationClassName indica el nombre de la clase o subclase que se usa en la creac"& _ 
            "ión de una instancia. Cuando se utiliza con otras propiedades clave de esta clas"& _ 
            "e, esta propiedad permite que se identifiquen de manera única todas las instancia"& _ 
            "s de esta clase.")>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property CreationClassName() As String
            Get
                ' Passed through unchanged; the attached description treats it as part of what
                ' identifies the instance, together with the other key properties.
                Return CType(curObj("CreationClassName"),String)
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsDefaultBlockSizeNull() As Boolean
            Get
                ' Distinguishes a missing DefaultBlockSize from a real 0 returned by the getter.
                If (curObj("DefaultBlockSize") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("Tamaño de bloque predeterminado, en bytes, de este dispositivo.")>  _
        Public ReadOnly Property DefaultBlockSize() As ULong
            Get
                ' Returns 0 when absent. Otherwise the boxed WMI value is converted to a 64-bit
                ' unsigned number, so large block sizes do not overflow.
                If (curObj("DefaultBlockSize") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("DefaultBlockSize"),ULong)
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad Description ofrece una descripción textual del objeto. ")>  _
        Public ReadOnly Property Description() As String
            Get
                Return CType(curObj("Description"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad DeviceID contiene una cadena que identifica de forma única la unidad"& _ 
            " de disco con respecto a otros dispositivos del sistema.")>  _
        Public ReadOnly Property DeviceID() As String
            Get
                ' This is the value the key-based constructors place inside the object path
                ' through ConstructPath.
                Return CType(curObj("DeviceID"),String)
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsErrorClearedNull() As Boolean
            Get
                ' Reports whether ErrorCleared was provided at all, since the getter maps absence
                ' to False.
                If (curObj("ErrorCleared") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("ErrorCleared es una propiedad booleana que indica que el error comunicado en la "& _ 
            "propiedad LastErrorCode se ha resuelto ahora.")>  _
        Public ReadOnly Property ErrorCleared() As Boolean
            Get
                ' Absent reads as False, meaning a caller might conclude an error is still open
                ' when WMI simply did not report the flag. Check IsErrorClearedNull first.
                If (curObj("ErrorCleared") Is Nothing) Then
                    Return Convert.ToBoolean(0)
                Else
                    Return CType(curObj("ErrorCleared"),Boolean)
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("ErrorDescription es una cadena de forma libre que ofrece más información acerca "& _ 
            "del error registrado en la propiedad LastErrorCode e información acerca de cualq"& _ 
            "uier acción correctiva que se pueda tomar.")>  _
        Public ReadOnly Property ErrorDescription() As String
            Get
                Return CType(curObj("ErrorDescription"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("ErrorMethodology es una cadena de forma libre que describe el tipo de detección "& _ 
            "y corrección del error admitido por este dispositivo.")>  _
        Public ReadOnly Property ErrorMethodology() As String
            Get
                Return CType(curObj("ErrorMethodology"),String)
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsIndexNull() As Boolean
            Get
                ' Needed because the getter returns 0 both when Index is missing and for physical
                ' drive number 0.
                If (curObj("Index") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad Index indica el número de unidad física de la unidad dada. Este mie"& _ 
            "mbro se llena con la información de Get Drive Map Info (Obtener información de ma"& _ 
            "pa de unidades). El valor 0xFF indica que la unidad dada no se asigna a una unida"& _ 
            "d física."&vbLf &"Ejemplo: 1")>  _
        Public ReadOnly Property Index() As UInteger
            Get
                ' Absent reads as 0, which is also a valid drive number. Per the attached
                ' description, the value 0xFF means the drive is not mapped to a physical unit,
                ' and it is returned unchanged.
                If (curObj("Index") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("Index"),UInteger)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsInstallDateNull() As Boolean
            Get
                ' True when no install date was reported. InstallDate then returns
                ' DateTime.MinValue, and ShouldSerializeInstallDate returns False.
                If (curObj("InstallDate") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad InstallDate es un valor de fecha y hora que indica cuándo se instal"& _ 
            "ó el objeto. La falta de un valor no indica que el objeto no está instalado.")>  _
        Public ReadOnly Property InstallDate() As DateTime
            Get
                ' A present value must be a 25-character DMTF datetime string, or ToDateTime
                ' throws ArgumentOutOfRangeException. The result is shifted into the local time
                ' zone by ToDateTime.
                If (Not (curObj("InstallDate")) Is Nothing) Then
                    Return ToDateTime(CType(curObj("InstallDate"),String))
                Else
                    Return DateTime.MinValue
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad InterfaceType indica el tipo de interfaz de la unidad física de dis"& _ 
            "co."&vbLf &"Ejemplo: SCSI")>  _
        Public ReadOnly Property InterfaceType() As String
            Get
                Return CType(curObj("InterfaceType"),String)
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsLastErrorCodeNull() As Boolean
            Get
                ' Reports whether LastErrorCode was supplied, because the getter returns 0 when it
                ' was not.
                If (curObj("LastErrorCode") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("LastErrorCode captura el último código de error informado por el dispositivo lóg"& _ 
            "ico.")>  _
        Public ReadOnly Property LastErrorCode() As UInteger
            Get
                ' A missing code and a reported code of 0 both read as 0; IsLastErrorCodeNull
                ' separates them.
                If (curObj("LastErrorCode") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("LastErrorCode"),UInteger)
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad Manufacturer indica el nombre del fabricante de la unidad de disco."& _ 
            vbLf &"Ejemplo: Seagate")>  _
        Public ReadOnly Property Manufacturer() As String
            Get
                Return CType(curObj("Manufacturer"),String)
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsMaxBlockSizeNull() As Boolean
            Get
                ' Tells a missing MaxBlockSize from a reported 0.
                If (curObj("MaxBlockSize") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("Tamaño máximo de bloque, en bytes, de los medios a que tiene acceso este dispos"& _ 
            "itivo.")>  _
        Public ReadOnly Property MaxBlockSize() As ULong
            Get
                ' Absent reads as 0; otherwise the stored value is converted to ULong unchanged.
                If (curObj("MaxBlockSize") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("MaxBlockSize"),ULong)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsMaxMediaSizeNull() As Boolean
            Get
                ' Reports whether MaxMediaSize is present; the getter returns 0 otherwise.
                If (curObj("MaxMediaSize") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("Tamaño máximo, en Kbytes, de medios compatibles con este dispositivo. KBytes se "& _ 
            "interpreta como el número de bytes multiplicado por 1000 (NO el número de bytes "& _ 
            "multiplicado por 1024).")>  _
        Public ReadOnly Property MaxMediaSize() As ULong
            Get
                ' Returned in the stored unit with no scaling. Per the attached description, that
                ' unit is 1000 bytes, so a value of 1500 means 1,500,000 bytes, not 1,536,000.
                If (curObj("MaxMediaSize") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("MaxMediaSize"),ULong)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsMediaLoadedNull() As Boolean
            Get
                ' Distinguishes an absent MediaLoaded from a reported False.
                If (curObj("MediaLoaded") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad MediaLoaded determina si está cargado el medio para una unidad de d"& _ 
            "isco. Para unidades de disco fijas, esta propiedad siempre será TRUE "&vbLf &"Valores: T"& _ 
            "RUE o FALSE. Si es TRUE, el medio está cargado.")>  _
        Public ReadOnly Property MediaLoaded() As Boolean
            Get
                ' Absent reads as False. Callers that treat False as "no medium" should first rule
                ' out a missing value with IsMediaLoadedNull.
                If (curObj("MediaLoaded") Is Nothing) Then
                    Return Convert.ToBoolean(0)
                Else
                    Return CType(curObj("MediaLoaded"),Boolean)
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad MediaType es el tipo de medio que usa o al que tiene acceso este dis"& _ 
            "positivo."&vbLf &"Ejemplo: Medio extraíble")>  _
        Public ReadOnly Property MediaType() As String
            Get
                Return CType(curObj("MediaType"),String)
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsMinBlockSizeNull() As Boolean
            Get
                ' Tells a missing MinBlockSize from a reported 0.
                If (curObj("MinBlockSize") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("Tamaño mínimo de bloque, en bytes, de los medios a que tiene acceso este dispos"& _ 
            "itivo.")>  _
        Public ReadOnly Property MinBlockSize() As ULong
            Get
                ' Absent reads as 0; present values are converted to ULong without scaling.
                If (curObj("MinBlockSize") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("MinBlockSize"),ULong)
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad Model indica el número de modelo del fabricante de la unidad de disc"& _ 
            "o."&vbLf &"Ejemplo: ST32171W")>  _
        Public ReadOnly Property Model() As String
            Get
                Return CType(curObj("Model"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad Name define la etiqueta por la que se conoce el objeto. Cuando se in"& _ 
            "cluye en una subclase, la propiedad Name puede ser anulada como si se tratara de "& _ 
            "una propiedad Key.")>  _
        Public ReadOnly Property Name() As String
            Get
                Return CType(curObj("Name"),String)
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsNeedsCleaningNull() As Boolean
            Get
                ' Reports whether NeedsCleaning was supplied, since the getter returns False when
                ' it was not.
                If (curObj("NeedsCleaning") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("Tipo booleano indicando que el dispositivo de acceso de medios necesita limpiarse"& _ 
            ".  La propiedad de matriz de capacidad indica si es posible la limpieza automátic"& _ 
            "a o manual. ")>  _
        Public ReadOnly Property NeedsCleaning() As Boolean
            Get
                ' Absent reads as False, the same as a reported "no cleaning needed".
                If (curObj("NeedsCleaning") Is Nothing) Then
                    Return Convert.ToBoolean(0)
                Else
                    Return CType(curObj("NeedsCleaning"),Boolean)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsNumberOfMediaSupportedNull() As Boolean
            Get
                ' Distinguishes a missing NumberOfMediaSupported from a reported 0.
                If (curObj("NumberOfMediaSupported") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("Cuando el dispositivo de acceso de medios acepta múltiples medios individuales, e"& _ 
            "sta propiedad define el número máximo que puede ser aceptado o insertado.")>  _
        Public ReadOnly Property NumberOfMediaSupported() As UInteger
            Get
                ' Absent reads as 0; present values are converted to UInteger unchanged.
                If (curObj("NumberOfMediaSupported") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("NumberOfMediaSupported"),UInteger)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsPartitionsNull() As Boolean
            Get
                ' Needed to tell "partition count not reported" from a drive that reports 0
                ' partitions.
                If (curObj("Partitions") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad Partitions indica el número de particiones de esta unidad física de "& _ 
            "disco que reconoce el sistema operativo."&vbLf &"Ejemplo: 2")>  _
        Public ReadOnly Property Partitions() As UInteger
            Get
                ' Returns 0 when absent; otherwise the stored partition count, converted to
                ' UInteger.
                If (curObj("Partitions") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("Partitions"),UInteger)
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("Indica el Id. Plug and Play Win32 del dispositivo lógico. Ejemplo: *PNP030b")>  _
        Public ReadOnly Property PNPDeviceID() As String
            Get
                Return CType(curObj("PNPDeviceID"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("Indica los recursos específicos relacionados con energía de dispositivo lógico. L"& _ 
            "os valores de la matriz, 0=""Unknown"", 1=""Not Supported"" y 2=""Disabled"" se explican p"& _ 
            "or sí solos. El valor 3=""Enabled"" indica que las características de administraci"& _ 
            "ón de energía están habilitadas actualmente pero se desconoce el conjunto de cara"& _ 
            "cterísticas exacto o la información no está disponible. ""Power Saving Modes Enter"& _ 
            "ed Automatically"" (4) describe que un dispositivo puede cambiar su estado de ener"& _ 
            "gía con base en el uso u otros criterios. ""Power State Settable"" (5) indica que s"& _ 
            "e admite el método SetPowerState. ""Power Cycling Supported"" (6) indica que se pued"& _ 
            "e invocar el método SetPowerState con la variable de entrada PowerState estableci"& _ 
            "da a 5 (""Power Cycle""). ""Timed Power On Supported"" (7) indica que el método SetPowe"& _ 
            "rState puede ser invocado con la variable de entrada PowerState establecida  a 5 "& _ 
            "(""Power Cycle"") y el parámetro Time establecido a un fecha y hora específica, o int"& _ 
            "ervalo, para encendido.")>  _
        Public ReadOnly Property PowerManagementCapabilities() As PowerManagementCapabilitiesValues()
            Get
                ' Uses the same conversion as Capabilities: Nothing when the array is absent,
                ' otherwise a same-length array of enum values. For example, {1} gives a single
                ' Incompatible element.
                Dim arrEnumVals As System.Array = CType(curObj("PowerManagementCapabilities"),System.Array)
                If (arrEnumVals Is Nothing) Then
                    Return Nothing
                End If
                Dim arrToReturn(arrEnumVals.Length - 1) As PowerManagementCapabilitiesValues
                Dim i As Integer = 0
                i = 0
                Do While (i < arrEnumVals.Length)
                    arrToReturn(i) = CType(Convert.ToInt32(arrEnumVals.GetValue(i)),PowerManagementCapabilitiesValues)
                    i = (i + 1)
                Loop
                Return arrToReturn
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsPowerManagementSupportedNull() As Boolean
            Get
                ' Reports whether PowerManagementSupported was supplied, since the getter maps
                ' absence to False.
                If (curObj("PowerManagementSupported") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("Booleano que indica que el Dispositivo se puede administrar con energía - por ej"& _ 
            "., ponerlo en un estado de ahorro de energía. Este booleano no indica que las c"& _ 
            "aracterísticas de administración de energía están actualmente habilitadas, o si"& _ 
            " están deshabilitadas, las características que son compatibles. Consulte la mat"& _ 
            "riz PowerManagementCapabilities para obtener esta información. Si este booleano e"& _ 
            "s falso, el valor entero 1, para la cadena, ""No compatible"", debe ser la única "& _ 
            "entrada en la matriz PowerManagementCapabilities.")>  _
        Public ReadOnly Property PowerManagementSupported() As Boolean
            Get
                ' Absent reads as False, which matches the meaning of "not supported"; check
                ' IsPowerManagementSupportedNull when that difference matters.
                If (curObj("PowerManagementSupported") Is Nothing) Then
                    Return Convert.ToBoolean(0)
                Else
                    Return CType(curObj("PowerManagementSupported"),Boolean)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsSCSIBusNull() As Boolean
            Get
                ' Bus number 0 is a normal value, so this flag is the only way to see that SCSIBus
                ' was missing.
                If (curObj("SCSIBus") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad SCSIBus indica el número de bus SCSI de la unidad de disco."&vbLf &"Ejemplo: 0")>  _
        Public ReadOnly Property SCSIBus() As UInteger
            Get
                ' Absent reads as 0, the same as bus 0.
                If (curObj("SCSIBus") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("SCSIBus"),UInteger)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsSCSILogicalUnitNull() As Boolean
            Get
                ' Needed because logical unit 0 is also what the getter returns for a missing
                ' value.
                If (curObj("SCSILogicalUnit") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad SCSILogicalUnit indica el número de unidad lógica (LUN) SCSI de la u"& _ 
            "nidad de disco."&vbLf &"Ejemplo: 0")>  _
        Public ReadOnly Property SCSILogicalUnit() As UShort
            Get
                ' Converted to UShort, matching the 16-bit width WMI uses for this field. Absent
                ' reads as 0.
                If (curObj("SCSILogicalUnit") Is Nothing) Then
                    Return Convert.ToUInt16(0)
                Else
                    Return CType(curObj("SCSILogicalUnit"),UShort)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsSCSIPortNull() As Boolean
            Get
                ' Distinguishes a missing SCSIPort from port 0.
                If (curObj("SCSIPort") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad SCSIPort indica el número de puerto SCSI de la unidad de disco."&vbLf &"Ejemplo: 0")>  _
        Public ReadOnly Property SCSIPort() As UShort
            Get
                ' Absent reads as 0; present values are converted to UShort.
                If (curObj("SCSIPort") Is Nothing) Then
                    Return Convert.ToUInt16(0)
                Else
                    Return CType(curObj("SCSIPort"),UShort)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsSCSITargetIdNull() As Boolean
            Get
                ' Distinguishes a missing SCSITargetId from target 0.
                If (curObj("SCSITargetId") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad SCSITargetId indica el número de identificador SCSI de la unidad de "& _ 
            "disco."&vbLf &"Ejemplo: 0")>  _
        Public ReadOnly Property SCSITargetId() As UShort
            Get
                ' Absent reads as 0; present values are converted to UShort.
                If (curObj("SCSITargetId") Is Nothing) Then
                    Return Convert.ToUInt16(0)
                Else
                    Return CType(curObj("SCSITargetId"),UShort)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsSectorsPerTrackNull() As Boolean
            Get
                ' Reports whether SectorsPerTrack was supplied; the getter returns 0 otherwise.
                If (curObj("SectorsPerTrack") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad SectorsPerTrack indica el número de sectores de cada pista de esta "& _ 
            "unidad física de disco."&vbLf &"Ejemplo: 63")>  _
        Public ReadOnly Property SectorsPerTrack() As UInteger
            Get
                ' Absent reads as 0; present values are converted to UInteger unchanged.
                If (curObj("SectorsPerTrack") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("SectorsPerTrack"),UInteger)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsSignatureNull() As Boolean
            Get
                ' Distinguishes a missing Signature from a reported 0.
                If (curObj("Signature") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad Signature se usa para identificar un disco. Puede usarse para ident"& _ 
            "ificar un recurso compartido. ")>  _
        Public ReadOnly Property Signature() As UInteger
            Get
                ' Absent reads as 0; the signature is returned as a plain unsigned number with no
                ' formatting.
                If (curObj("Signature") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("Signature"),UInteger)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsSizeNull() As Boolean
            Get
                ' Reports whether Size was supplied; the getter returns 0 otherwise.
                If (curObj("Size") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad Size indica el tamaño de la unidad de disco. Se calcula al multiplic"& _ 
            "ar el número total de cilindros, las pistas de cada cilindro, los sectores de cad"& _ 
            "a pista y los bytes de cada sector.")>  _
        Public ReadOnly Property Size() As ULong
            Get
                ' This class does not compute the size; it returns the stored value. Per the
                ' attached description, the size is cylinders × tracks per cylinder × sectors per
                ' track × bytes per sector. For example, 1000 × 255 × 63 × 512 = 8,225,280,000
                ' bytes, which fits in the ULong return type.
                If (curObj("Size") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("Size"),ULong)
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad Status es una cadena que indica el estado actual del objeto. Se pued"& _ 
            "en definir diversos estados operativos y no operativos. Los estados operativos so"& _ 
            "n ""OK"", ""Degraded"" y ""Pred Fail"". ""Pred Fail"" indica que quizá un elemento funci"& _ 
            "one correctamente pero que anticipe un error en el futuro cercano. Un ejemplo es "& _ 
            "un disco duro compatible con SMART. También se pueden especificar estados no oper"& _ 
            "ativos. Éstos son ""Error"", ""Starting"", ""Stopping"" y ""Service"". El último, ""Service"""& _ 
            ", se podría aplicar durante la creación del espejo de un disco, la recarga de una"& _ 
            " lista de permisos de usuarios u otro trabajo administrativo. No todo este trabaj"& _ 
            "o se realiza en línea y no obstante el elemento administrado no es ""OK"" ni se enc"& _ 
            "uentra en uno de los otros estados.")>  _
        Public ReadOnly Property Status() As String
            Get
                Return CType(curObj("Status"),String)
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsStatusInfoNull() As Boolean
            Get
                ' Tells a missing StatusInfo from the NULL_ENUM_VALUE that the getter returns in
                ' that case.
                If (curObj("StatusInfo") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("StatusInfo es una cadena que indica si el dispositivo lógico está en un estado ha"& _ 
            "bilitado (valor = 3), deshabilitado (valor = 4) o algún otro estado (1) o un esta"& _ 
            "do desconocido (2). Si esta propiedad no se aplica al dispositivo lógico, el valo"& _ 
            "r, 5 (""No Aplicable""), debe ser usado.")>  _
        Public ReadOnly Property StatusInfo() As StatusInfoValues
            Get
                ' Absent maps to 0, which StatusInfoValues names NULL_ENUM_VALUE because 0 is not
                ' a listed status. Present values are widened with Convert.ToInt32 before the enum
                ' cast.
                If (curObj("StatusInfo") Is Nothing) Then
                    Return CType(Convert.ToInt32(0),StatusInfoValues)
                Else
                    Return CType(Convert.ToInt32(curObj("StatusInfo")),StatusInfoValues)
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("CreationClassName de ámbito del sistema.")>  _
        Public ReadOnly Property SystemCreationClassName() As String
            Get
                Return CType(curObj("SystemCreationClassName"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("Nombre del sistema de ámbito.")>  _
        Public ReadOnly Property SystemName() As String
            Get
                Return CType(curObj("SystemName"),String)
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsTotalCylindersNull() As Boolean
            Get
                ' Reports whether TotalCylinders was supplied; the getter returns 0 otherwise.
                If (curObj("TotalCylinders") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad TotalCylinders indica el número total de cilindros de la unidad físic"& _ 
            "a de disco. Nota: el valor de esta propiedad se obtiene mediante funciones extend"& _ 
            "idas de la interrupción 13h del BIOS. El valor puede no ser preciso si la unidad "& _ 
            "usa un esquema de conversión para admitir tamaños de disco de gran capacidad. Con"& _ 
            "sulte al fabricante las especificaciones concretas de la unidad."&vbLf &"Ejemplo: 6"& _ 
            "57")>  _
        Public ReadOnly Property TotalCylinders() As ULong
            Get
                ' Absent reads as 0. The value is returned as stored, and per the attached
                ' description it may not match the physical geometry.
                If (curObj("TotalCylinders") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("TotalCylinders"),ULong)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsTotalHeadsNull() As Boolean
            Get
                ' Reports whether TotalHeads was supplied.
                If (curObj("TotalHeads") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad TotalHeads indica el número total de cabezas de la unidad de disco. "& _ 
            "Nota: el valor de esta propiedad se obtiene mediante funciones extendidas de la i"& _ 
            "nterrupción 13h del BIOS. El valor puede no ser preciso si la unidad usa un esque"& _ 
            "ma de conversión para admitir tamaños de disco de gran capacidad. Consulte al fab"& _ 
            "ricante las especificaciones concretas de la unidad.")>  _
        Public ReadOnly Property TotalHeads() As UInteger
            Get
                ' Absent reads as 0; present values are converted to UInteger.
                If (curObj("TotalHeads") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("TotalHeads"),UInteger)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsTotalSectorsNull() As Boolean
            Get
                ' Reports whether TotalSectors was supplied.
                If (curObj("TotalSectors") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad TotalSectors indica el número total de sectores de la unidad física"& _ 
            " de disco. Nota: el valor de esta propiedad se obtiene mediante funciones extendi"& _ 
            "das de la interrupción 13h del BIOS. El valor puede no ser preciso si la unidad u"& _ 
            "sa un esquema de conversión para admitir tamaños de disco de gran capacidad. Cons"& _ 
            "ulte al fabricante las especificaciones concretas de la unidad."&vbLf &"Ejemplo: 2649"& _ 
            "024")>  _
        Public ReadOnly Property TotalSectors() As ULong
            Get
                ' Absent reads as 0; present values are converted to ULong without scaling.
                If (curObj("TotalSectors") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("TotalSectors"),ULong)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsTotalTracksNull() As Boolean
            Get
                ' Reports whether TotalTracks was supplied.
                If (curObj("TotalTracks") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad TotalTracks indica el número total de pistas de la unidad física de "& _ 
            "disco. Nota: el valor de esta propiedad se obtiene mediante funciones extendidas "& _ 
            "de la interrupción 13h del BIOS. El valor puede no ser preciso si la unidad usa u"& _ 
            "n esquema de conversión para admitir tamaños de disco de gran capacidad. Consulte"& _ 
            " al fabricante las especificaciones concretas de la unidad."&vbLf &"Ejemplo: 42048")>  _
        Public ReadOnly Property TotalTracks() As ULong
            Get
                ' Absent reads as 0; present values are converted to ULong.
                If (curObj("TotalTracks") Is Nothing) Then
                    Return Convert.ToUInt64(0)
                Else
                    Return CType(curObj("TotalTracks"),ULong)
                End If
            End Get
        End Property
        
        <Browsable(false)>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property IsTracksPerCylinderNull() As Boolean
            Get
                ' Reports whether TracksPerCylinder was supplied.
                If (curObj("TracksPerCylinder") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If
            End Get
        End Property
        
        <Browsable(true)>  _
        <TypeConverter(GetType(WMIValueTypeConverter))>  _
        <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        <Description("La propiedad TracksPerCylinder indica el número de pistas de cada cilindro en la u"& _ 
            "nidad física de disco. Nota: el valor de esta propiedad se obtiene mediante funci"& _ 
            "ones extendidas de la interrupción 13h del BIOS. El valor puede no ser preciso si"& _ 
            " la unidad usa un esquema de conversión para admitir tamaños de disco de gran cap"& _ 
            "acidad. Consulte al fabricante las especificaciones concretas de la unidad."&vbLf &"Ejemplo"& _ 
            ": 64")>  _
        Public ReadOnly Property TracksPerCylinder() As UInteger
            Get
                ' Absent reads as 0; present values are converted to UInteger.
                If (curObj("TracksPerCylinder") Is Nothing) Then
                    Return Convert.ToUInt32(0)
                Else
                    Return CType(curObj("TracksPerCylinder"),UInteger)
                End If
            End Get
        End Property
        
        ''' <summary>
        ''' Tries a cheap test first: a path whose ClassName matches ManagementClassName, ignoring
        ''' case, passes with no WMI round trip. Any other path, including one without a class name,
        ''' is bound to a new ManagementObject and judged by the object overload. Reading that
        ''' object's system properties fetches it from WMI.
        ''' </summary>
        Private Overloads Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
            ' During construction curObj is still Nothing, so ManagementClassName yields
            ' Win32_DiskDrive. When called from the Path setter, it compares against the currently
            ' wrapped object's own __CLASS instead.
            If ((Not (path) Is Nothing)  _
                        AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
                Return true
            Else
                Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
            End If
        End Function
        
        ''' <summary>
        ''' Accepts the object when its __CLASS matches, ignoring case. Otherwise it searches
        ''' __DERIVATION, so a subclass instance whose ancestor list contains the class name passes
        ''' too.
        ''' </summary>
        Private Overloads Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
            If ((Not (theObj) Is Nothing)  _
                        AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
                Return true
            Else
                ' __DERIVATION holds the names of the object's ancestor classes. A Nothing array
                ' simply skips the loop and leads to False.
                Dim arrClassNames As Array = CType(theObj("__DERIVATION"),Array)
                If (Not (arrClassNames) Is Nothing) Then
                    Dim i As Integer = 0
                    i = 0
                    Do While (i < arrClassNames.Length)
                        If (String.Compare(CType(arrClassNames.GetValue(i),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                            Return true
                        End If
                        i = (i + 1)
                    Loop
                End If
            End If
            ' Reached when neither the class nor any listed ancestor matches; the callers then
            ' throw ArgumentException.
            Return false
        End Function
        
        ''' <summary>
        ''' Found by name through the ShouldSerialize&lt;Property&gt; convention of
        ''' System.ComponentModel. Returning False marks Availability as absent, which
        ''' WMIValueTypeConverter turns into NULL_ENUM_VALUE text instead of a number.
        ''' </summary>
        Private Function ShouldSerializeAvailability() As Boolean
            If (Me.IsAvailabilityNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        ''' <summary>
        ''' Returning False makes WMIValueTypeConverter show BytesPerSector as blank rather than the
        ''' 0 the getter falls back to.
        ''' </summary>
        Private Function ShouldSerializeBytesPerSector() As Boolean
            If (Me.IsBytesPerSectorNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        ''' <summary>
        ''' Reports ConfigManagerErrorCode as absent so the grid does not present the sentinel 32 as
        ''' if WMI had sent it.
        ''' </summary>
        Private Function ShouldSerializeConfigManagerErrorCode() As Boolean
            If (Me.IsConfigManagerErrorCodeNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        ''' <summary>
        ''' Reports ConfigManagerUserConfig as absent, so the Boolean branch of
        ''' WMIValueTypeConverter can show it blank.
        ''' </summary>
        Private Function ShouldSerializeConfigManagerUserConfig() As Boolean
            If (Me.IsConfigManagerUserConfigNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeDefaultBlockSize() As Boolean
            If (Me.IsDefaultBlockSizeNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeErrorCleared() As Boolean
            If (Me.IsErrorClearedNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        ''' <summary>
        ''' Lets the grid blank out Index when it was not reported, instead of showing the fallback
        ''' 0 as drive number 0.
        ''' </summary>
        Private Function ShouldSerializeIndex() As Boolean
            If (Me.IsIndexNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        ''' <summary>
        ''' Parses a DMTF datetime into a DateTime in local time. Wildcard fields keep defaults, and
        ''' the string's UTC offset, when present, is converted to the machine's offset for that
        ''' moment. Malformed input raises ArgumentOutOfRangeException.
        ''' </summary>
        Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
            ' Fields written as asterisks keep these components of DateTime.MinValue, so they fall
            ' back to year 1, month 1, day 1 and 00:00:00.
            Dim initializer As DateTime = DateTime.MinValue
            Dim year As Integer = initializer.Year
            Dim month As Integer = initializer.Month
            Dim day As Integer = initializer.Day
            Dim hour As Integer = initializer.Hour
            Dim minute As Integer = initializer.Minute
            Dim second As Integer = initializer.Second
            Dim ticks As Long = 0
            Dim dmtf As String = dmtfDate
            Dim dtResult As DateTime = DateTime.MinValue
            Dim tempString As String = String.Empty
            If (dmtf Is Nothing) Then
                Throw New ArgumentOutOfRangeException
            End If
            If (dmtf.Length = 0) Then
                Throw New ArgumentOutOfRangeException
            End If
            ' DMTF datetimes are exactly 25 characters: yyyymmddHHMMSS, a dot, six microsecond
            ' digits, a sign and three offset-minute digits. Any other length is rejected before
            ' parsing starts.
            If (dmtf.Length <> 25) Then
                Throw New ArgumentOutOfRangeException
            End If
            Try 
                ' Fields sit at fixed positions: 0-3 year, 4-5 month, 6-7 day, 8-9 hour, 10-11
                ' minute, 12-13 second. The dot at index 14 is skipped and never checked.
                tempString = dmtf.Substring(0, 4)
                ' A field made entirely of asterisks means "unspecified" and leaves the default in
                ' place. A partly starred field reaches Int32.Parse and fails there.
                If ("****" <> tempString) Then
                    year = Int32.Parse(tempString)
                End If
                tempString = dmtf.Substring(4, 2)
                If ("**" <> tempString) Then
                    month = Int32.Parse(tempString)
                End If
                tempString = dmtf.Substring(6, 2)
                If ("**" <> tempString) Then
                    day = Int32.Parse(tempString)
                End If
                tempString = dmtf.Substring(8, 2)
                If ("**" <> tempString) Then
                    hour = Int32.Parse(tempString)
                End If
                tempString = dmtf.Substring(10, 2)
                If ("**" <> tempString) Then
                    minute = Int32.Parse(tempString)
                End If
                tempString = dmtf.Substring(12, 2)
                If ("**" <> tempString) Then
                    second = Int32.Parse(tempString)
                End If
                tempString = dmtf.Substring(15, 6)
                If ("******" <> tempString) Then
                    ' The six digits are microseconds, and a tick is 100 nanoseconds, so "000250"
                    ' becomes 2500 ticks.
                    ticks = (Int64.Parse(tempString) * 10)
                End If
                ' Int32.Parse accepts a leading minus, so a field such as "-1" parses and is
                ' rejected here instead.
                If ((year < 0)  _
                            OrElse (month < 0)  _
                            OrElse (day < 0)  _
                            OrElse (hour < 0)  _
                            OrElse (minute < 0)  _
                            OrElse (minute < 0)  _
                            OrElse (second < 0)  _
                            OrElse (ticks < 0)) Then
                    Throw New ArgumentOutOfRangeException
                End If
            Catch e As Exception
                ' Parse failures and negative fields are both rethrown as
                ' ArgumentOutOfRangeException carrying the inner message, so callers handle one
                ' exception type.
                Throw New ArgumentOutOfRangeException(Nothing, e.Message)
            End Try
            ' Components that pass the checks but are out of range, such as month 13 or hour 25,
            ' fail in this constructor, which also throws ArgumentOutOfRangeException.
            dtResult = New DateTime(year, month, day, hour, minute, second, 0)
            dtResult = dtResult.AddTicks(ticks)
            ' The local offset is looked up for the parsed moment itself, so daylight saving in
            ' force at that moment is used, not the offset of the current time.
            Dim tickOffset As TimeSpan = TimeZone.CurrentTimeZone.GetUtcOffset(dtResult)
            Dim UTCOffset As Integer = 0
            Dim OffsetToBeAdjusted As Integer = 0
            ' One minute is 600,000,000 ticks (10,000,000 per second times 60). The / operator
            ' gives a Double, and CType rounds it to whole minutes.
            Dim OffsetMins As Long = CType((tickOffset.Ticks / 600000000),Long)
            ' Only the three offset digits are tested for wildcards. When they are present, the
            ' sign at index 21 is parsed together with them as a signed number.
            tempString = dmtf.Substring(22, 3)
            If (tempString <> "***") Then
                tempString = dmtf.Substring(21, 4)
                Try 
                    UTCOffset = Int32.Parse(tempString)
                Catch e As Exception
                    Throw New ArgumentOutOfRangeException(Nothing, e.Message)
                End Try
                ' Shifts from the string's offset to the local one. With a local offset of +60 and
                ' a string ending "+000", 60 minutes are added. With the same local offset and
                ' "-300", the parsed value is -300 and 60 - (-300) = 360 minutes are added.
                OffsetToBeAdjusted = CType((OffsetMins - UTCOffset),Integer)
                dtResult = dtResult.AddMinutes(CType(OffsetToBeAdjusted,Double))
            End If
            ' The returned DateTime has Kind Unspecified but holds local wall-clock time whenever
            ' an offset was given. With a wildcard offset, the parsed time is returned unadjusted.
            Return dtResult
        End Function
        
        ''' <summary>
        ''' Formats a DateTime as a 25-character DMTF string using the local UTC offset for that
        ''' moment. It is the inverse that SetPowerState uses to send its Time argument.
        ''' </summary>
        Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
            Dim utcString As String = String.Empty
            Dim tickOffset As TimeSpan = TimeZone.CurrentTimeZone.GetUtcOffset([date])
            Dim OffsetMins As Long = CType((tickOffset.Ticks / 600000000),Long)
            ' Three digits cannot hold more than 999 minutes, so in that case the date is
            ' converted to UTC and written with "+000" instead.
            If (Math.Abs(OffsetMins) > 999) Then
                [date] = [date].ToUniversalTime
                utcString = "+000"
            Else
                If (tickOffset.Ticks >= 0) Then
                    ' A zero or positive offset is written with "+" and padded to three digits;
                    ' for example, 60 minutes becomes "+060".
                    utcString = String.Concat("+",CType((tickOffset.Ticks / 600000000),Long).ToString.PadLeft(3, "0"c))
                Else
                    ' The minus sign is dropped from the string form and added back after padding.
                    ' For example, -30 becomes "30", is padded to "030", and is written as "-030".
                    Dim strOffset As String = OffsetMins.ToString
                    utcString = String.Concat("-",strOffset.Substring(1, (strOffset.Length - 1)).PadLeft(3, "0"c))
                End If
            End If
            ' Each component is zero-padded to its fixed DMTF width, so year 12 becomes "0012" and
            ' month 3 becomes "03". This keeps the positions that ToDateTime reads.
            Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, "0"c)
            dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, "0"c))
            dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, "0"c))
            dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, "0"c))
            dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, "0"c))
            dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, "0"c))
            dmtfDateTime = (dmtfDateTime + ".")
            ' tempDate is the same moment with everything below a whole second cut off, so the
            ' tick difference below is just the fraction of a second.
            Dim tempDate As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
            ' Ticks × 1000 / TicksPerMillisecond gives microseconds: 2500 ticks × 1000 / 10000 =
            ' 250. The / yields a Double that CType rounds to the nearest even number, so 5 ticks
            ' gives 0.5, which becomes 0.
            Dim microsec As Long = CType((((([date].Ticks - tempDate.Ticks)  _
                            * 1000)  _
                            / TimeSpan.TicksPerMillisecond)),Long)
            Dim strMicrosec As String = microsec.ToString
            ' Keeps at most six characters, taking the leading ones.
            If (strMicrosec.Length > 6) Then
                strMicrosec = strMicrosec.Substring(0, 6)
            End If
            ' Left padding yields six digits, for example 250 becomes "000250". The sign and three
            ' offset digits follow, giving the 25-character layout that ToDateTime accepts.
            dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, "0"c))
            dmtfDateTime = (dmtfDateTime + utcString)
            Return dmtfDateTime
        End Function
        
        ''' <summary>
        ''' Lets the grid blank out InstallDate instead of showing DateTime.MinValue when no date
        ''' was reported.
        ''' </summary>
        Private Function ShouldSerializeInstallDate() As Boolean
            If (Me.IsInstallDateNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeLastErrorCode() As Boolean
            If (Me.IsLastErrorCodeNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeMaxBlockSize() As Boolean
            If (Me.IsMaxBlockSizeNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeMaxMediaSize() As Boolean
            If (Me.IsMaxMediaSizeNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeMediaLoaded() As Boolean
            If (Me.IsMediaLoadedNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeMinBlockSize() As Boolean
            If (Me.IsMinBlockSizeNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeNeedsCleaning() As Boolean
            If (Me.IsNeedsCleaningNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeNumberOfMediaSupported() As Boolean
            If (Me.IsNumberOfMediaSupportedNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        ''' <summary>
        ''' Returning False makes the grid show Partitions as blank rather than 0 when the count was
        ''' not reported.
        ''' </summary>
        Private Function ShouldSerializePartitions() As Boolean
            If (Me.IsPartitionsNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializePowerManagementSupported() As Boolean
            If (Me.IsPowerManagementSupportedNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeSCSIBus() As Boolean
            If (Me.IsSCSIBusNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeSCSILogicalUnit() As Boolean
            If (Me.IsSCSILogicalUnitNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeSCSIPort() As Boolean
            If (Me.IsSCSIPortNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeSCSITargetId() As Boolean
            If (Me.IsSCSITargetIdNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeSectorsPerTrack() As Boolean
            If (Me.IsSectorsPerTrackNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeSignature() As Boolean
            If (Me.IsSignatureNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeSize() As Boolean
            If (Me.IsSizeNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        ''' <summary>
        ''' Reports StatusInfo as absent, so WMIValueTypeConverter shows NULL_ENUM_VALUE for it.
        ''' </summary>
        Private Function ShouldSerializeStatusInfo() As Boolean
            If (Me.IsStatusInfoNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeTotalCylinders() As Boolean
            If (Me.IsTotalCylindersNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeTotalHeads() As Boolean
            If (Me.IsTotalHeadsNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeTotalSectors() As Boolean
            If (Me.IsTotalSectorsNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeTotalTracks() As Boolean
            If (Me.IsTotalTracksNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        Private Function ShouldSerializeTracksPerCylinder() As Boolean
            If (Me.IsTracksPerCylinderNull = false) Then
                Return true
            End If
            Return false
        End Function
        
        <Browsable(true)>  _
        Public Sub CommitObject()
            ' Put writes the bound object's current property values back to WMI. On an embedded
            ' wrapper nothing is written and no error is raised.
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Put
            End If
        End Sub
        
        <Browsable(true)>  _
        Public Sub CommitObject(ByVal putOptions As System.Management.PutOptions)
            ' Same as the parameterless overload, but putOptions controls how WMI performs the
            ' write.
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Put(putOptions)
            End If
        End Sub
        
        ''' <summary>
        ''' Every constructor calls this, directly or through InitializeObject, before attaching an
        ''' object, so the mode flag and AutoCommit start from known values.
        ''' </summary>
        Private Sub Initialize()
            AutoCommitProp = true
            isEmbedded = false
        End Sub
        
        ''' <summary>
        ''' Builds a relative object path keyed on DeviceID. For keyDeviceID X the result is
        ''' root\CimV2:Win32_DiskDrive.DeviceID="X", with the value inserted as given between the
        ''' double quotes.
        ''' </summary>
        Private Shared Function ConstructPath(ByVal keyDeviceID As String) As String
            Dim strPath As String = "root\CimV2:Win32_DiskDrive"
            strPath = String.Concat(strPath, String.Concat(".DeviceID=", String.Concat("""", String.Concat(keyDeviceID, """"))))
            Return strPath
        End Function
        
        ''' <summary>
        ''' Validates before binding. A non-Nothing path whose class is neither Win32_DiskDrive nor
        ''' derived from it throws ArgumentException, and no object is attached. A Nothing path
        ''' skips validation entirely.
        ''' </summary>
        Private Sub InitializeObject(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
            Initialize
            If ((Not (path) Is Nothing)  _
                        AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
                Throw New System.ArgumentException("El nombre de clase no coincide.")
            End If
            ' The ManagementObject is created from the path without an explicit Get. A path naming
            ' no existing instance therefore fails on the first property read, not in the
            ' constructor.
            PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        End Sub
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Shared Function GetInstances() As DiskDriveCollection
            ' Shortest overload: default scope resolution, no condition, all properties. It chains
            ' to the three-argument query version.
            Return DiskDrive.GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,String), CType(Nothing,String()))
        End Function
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Shared Function GetInstances(ByVal condition As String) As DiskDriveCollection
            ' Passes only a WQL condition; the scope is resolved by the three-argument overload.
            Return DiskDrive.GetInstances(CType(Nothing,System.Management.ManagementScope), condition, CType(Nothing,String()))
        End Function
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Shared Function GetInstances(ByVal selectedProperties() As String) As DiskDriveCollection
            ' Passes only the property list; a Nothing condition means no WHERE clause.
            Return DiskDrive.GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,String), selectedProperties)
        End Function
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As DiskDriveCollection
            ' Condition and property list with the default scope resolution.
            Return DiskDrive.GetInstances(CType(Nothing,System.Management.ManagementScope), condition, selectedProperties)
        End Function
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As DiskDriveCollection
            ' Scope falls back in order: the argument, then StaticScope, then a new scope on
            ' root\CimV2. The same order is used by the query overload and by CreateInstance.
            If (mgmtScope Is Nothing) Then
                If (statMgmtScope Is Nothing) Then
                    mgmtScope = New ManagementScope
                    mgmtScope.Path.NamespacePath = "root\CimV2"
                Else
                    mgmtScope = statMgmtScope
                End If
            End If
            Dim pathObj As ManagementPath = New ManagementPath
            pathObj.ClassName = "Win32_DiskDrive"
            pathObj.NamespacePath = "root\CimV2"
            ' Enumerates through the class object instead of a query, so no WQL condition or
            ' property selection applies in this overload.
            Dim clsObj As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
            If (enumOptions Is Nothing) Then
                ' Default options ask WMI, through EnsureLocatable, to return path information
                ' with each object, which the wrappers' path-based members rely on. Options passed
                ' in by the caller are used unchanged.
                enumOptions = New EnumerationOptions
                enumOptions.EnsureLocatable = true
            End If
            ' clsObj.GetInstances returns the raw collection; DiskDriveCollection turns items into
            ' DiskDrive objects only as they are read or copied.
            Return New DiskDriveCollection(clsObj.GetInstances(enumOptions))
        End Function
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As DiskDriveCollection
            ' Custom scope with a condition; all properties are returned.
            Return DiskDrive.GetInstances(mgmtScope, condition, CType(Nothing,String()))
        End Function
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As DiskDriveCollection
            ' Custom scope with a property list and no condition.
            Return DiskDrive.GetInstances(mgmtScope, CType(Nothing,String), selectedProperties)
        End Function
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As DiskDriveCollection
            ' Same scope fallback as the enumeration overload: the argument, then StaticScope,
            ' then a new root\CimV2 scope.
            If (mgmtScope Is Nothing) Then
                If (statMgmtScope Is Nothing) Then
                    mgmtScope = New ManagementScope
                    mgmtScope.Path.NamespacePath = "root\CimV2"
                Else
                    mgmtScope = statMgmtScope
                End If
            End If
            ' SelectQuery builds a WQL SELECT over Win32_DiskDrive. A Nothing condition leaves out
            ' the WHERE clause, and Nothing selectedProperties selects every property. For
            ' example, the condition Index = 0 keeps only drive 0.
            Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_DiskDrive", condition, selectedProperties))
            Dim enumOptions As EnumerationOptions = New EnumerationOptions
            ' EnsureLocatable is always set here, unlike the enumeration overload, which honours
            ' caller options.
            enumOptions.EnsureLocatable = true
            ObjectSearcher.Options = enumOptions
            ' Get runs the query; the results are wrapped lazily by DiskDriveCollection.
            Return New DiskDriveCollection(ObjectSearcher.Get)
        End Function
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        <Browsable(true)>  _
        Public Shared Function CreateInstance() As DiskDrive
            ' Scope comes from StaticScope when set, otherwise from a new scope on
            ' CreatedWmiNamespace; this overload has no scope parameter.
            Dim mgmtScope As ManagementScope = Nothing
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
            Dim mgmtPath As ManagementPath = New ManagementPath(DiskDrive.CreatedClassName)
            Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
            ' ManagementClass.CreateInstance returns a ManagementObject, so the bound-mode
            ' constructor wraps it. The new instance exists only locally until CommitObject calls
            ' Put.
            Return New DiskDrive(tmpMgmtClass.CreateInstance)
        End Function
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        <Browsable(true)>  _
        Public Sub Delete()
            ' Asks WMI to delete the instance that PrivateLateBoundObject is bound to.
            PrivateLateBoundObject.Delete
        End Sub
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Function Reset() As UInteger
            ' Reset takes no input, so Nothing is passed as the parameter object. WMI's
            ' ReturnValue is converted to UInteger, and an embedded wrapper returns 0 without
            ' invoking anything.
            If (isEmbedded = false) Then
                Dim inParams As System.Management.ManagementBaseObject = Nothing
                Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("Reset", inParams, Nothing)
                Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
            Else
                Return Convert.ToUInt32(0)
            End If
        End Function
        
        '''<summary>
        '''  La clase  Win32_DiskDrive representa un disco físico de cualquier tipo conectado a un equipo en ejecución Win32.
        '''</summary>
        Public Function SetPowerState(ByVal PowerState As UShort, ByVal Time As DateTime) As UInteger
            If (isEmbedded = false) Then
                Dim inParams As System.Management.ManagementBaseObject = Nothing
                ' GetMethodParameters returns the input object shaped by the class's method
                ' definition; the two values below fill it in.
                inParams = PrivateLateBoundObject.GetMethodParameters("SetPowerState")
                inParams("PowerState") = PowerState
                ' WMI expects the time as a DMTF string, so the DateTime goes through
                ' ToDmtfDateTime. With a local offset of +60, the string ends in "+060".
                inParams("Time") = ToDmtfDateTime(Time)
                Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("SetPowerState", inParams, Nothing)
                ' The method's own status code is returned unchanged; 0 is also what an embedded
                ' wrapper gets without any call being made.
                Return Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
            Else
                Return Convert.ToUInt32(0)
            End If
        End Function
        
        '''<summary>
        '''  Coleccionar clase de la clase DiskDrive 
        '''</summary>
        Public Class DiskDriveCollection
            Implements ICollection
            
            ''' <summary>
            ''' The raw WMI results. Items stay ManagementObject values here and are wrapped only on
            ''' enumeration or CopyTo.
            ''' </summary>
            Private privColObj As ManagementObjectCollection
            
            Public Sub New(ByVal objCollection As ManagementObjectCollection)
                MyBase.New
                privColObj = objCollection
            End Sub
            
            ''' <summary>
            ''' Delegates to the inner WMI collection, so the count is whatever that collection
            ''' reports for the query results.
            ''' </summary>
            Public Overridable ReadOnly Property Count() As Integer Implements ICollection.Count
                Get
                    Return privColObj.Count
                End Get
            End Property
            
            Public Overridable ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
                Get
                    Return privColObj.IsSynchronized
                End Get
            End Property
            
            ''' <summary>
            ''' Returns the wrapper itself, not the inner collection's root. Locking on it therefore
            ''' does not coordinate with code that locks the ManagementObjectCollection directly.
            ''' </summary>
            Public Overridable ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
                Get
                    Return Me
                End Get
            End Property
            
            Public Overridable Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
                ' First copies the raw ManagementObject items into the target array starting at
                ' index.
                privColObj.CopyTo(array, index)
                Dim nCtr As Integer
                nCtr = index
                Do While (nCtr < index + privColObj.Count)
                    ' Then replaces each copied slot in place with a new DiskDrive, so the array
                    ' must accept both types, for example an Object array. With index 2 and three
                    ' items, slots 2 to 4 end up holding DiskDrive wrappers.
                    array.SetValue(New DiskDrive(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
                    nCtr = (nCtr + 1)
                Loop
            End Sub
            
            Public Overridable Function GetEnumerator() As System.Collections.IEnumerator Implements ICollection.GetEnumerator
                ' Wraps the WMI enumerator so that consumers of For Each receive DiskDrive objects
                ' instead of ManagementObject.
                Return New DiskDriveEnumerator(privColObj.GetEnumerator)
            End Function
            
            Public Class DiskDriveEnumerator
                Implements IEnumerator
                
                Private privObjEnum As ManagementObjectCollection.ManagementObjectEnumerator
                
                Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                    MyBase.New
                    privObjEnum = objEnum
                End Sub
                
                Public Overridable ReadOnly Property Current() As Object Implements IEnumerator.Current
                    Get
                        ' A new DiskDrive is built on every read of Current, so two reads at the
                        ' same position give distinct wrappers over the same ManagementObject.
                        Return New DiskDrive(CType(privObjEnum.Current,System.Management.ManagementObject))
                    End Get
                End Property
                
                Public Overridable Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                    ' Movement and end-of-results are decided entirely by the WMI enumerator.
                    Return privObjEnum.MoveNext
                End Function
                
                Public Overridable Sub Reset() Implements IEnumerator.Reset
                    ' Delegates to the WMI enumerator, whose ability to restart depends on how the
                    ' results were obtained.
                    privObjEnum.Reset
                End Sub
            End Class
        End Class
        
        ''' <summary>
        ''' Converter named by the TypeConverter attributes on the typed properties. It delegates
        ''' every operation to the standard converter for the property's type, except that ConvertTo
        ''' shows values whose ShouldSerialize method reports them absent as blank or as
        ''' NULL_ENUM_VALUE.
        ''' </summary>
        Public Class WMIValueTypeConverter
            Inherits TypeConverter
            
            Private baseConverter As TypeConverter
            
            Private baseType As System.Type
            
            Public Sub New(ByVal inBaseType As System.Type)
                MyBase.new
                ' TypeDescriptor passes the property's type to this constructor when it builds the
                ' converter from the attribute. baseConverter is therefore the ordinary converter
                ' for UInteger, Boolean, DateTime or the enum in question.
                Me.baseConverter = TypeDescriptor.GetConverter(inBaseType)
                Me.baseType = inBaseType
            End Sub
            
            Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
                ' Parsing direction is left entirely to the standard converter; only ConvertTo
                ' adds behaviour.
                Return Me.baseConverter.CanConvertFrom(context, srcType)
            End Function
            
            Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
                Return Me.baseConverter.CanConvertTo(context, destinationType)
            End Function
            
            Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
                Return Me.baseConverter.ConvertFrom(context, culture, value)
            End Function
            
            Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
                Return Me.baseConverter.CreateInstance(context, dictionary)
            End Function
            
            Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
                Return Me.baseConverter.GetCreateInstanceSupported(context)
            End Function
            
            Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
                Return Me.baseConverter.GetProperties(context, value, attributeVar)
            End Function
            
            Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
                Return Me.baseConverter.GetPropertiesSupported(context)
            End Function
            
            Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
                Return Me.baseConverter.GetStandardValues(context)
            End Function
            
            Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
                Return Me.baseConverter.GetStandardValuesExclusive(context)
            End Function
            
            Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
                Return Me.baseConverter.GetStandardValuesSupported(context)
            End Function
            
            Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
                ' Enum branch: a value already of the destination type is returned as is, and
                ' otherwise the enum converter formats it by member name.
                If (Me.baseType.BaseType Is GetType(System.Enum)) Then
                    If (value.GetType Is destinationType) Then
                        Return value
                    End If
                    If ((value Is Nothing)  _
                                AndAlso ((Not (context) Is Nothing)  _
                                AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false))) Then
                        ' Shown when no value came in and the property's ShouldSerialize method
                        ' reports it absent.
                        Return "NULL_ENUM_VALUE"
                    End If
                    Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
                End If
                ' Boolean's base type is ValueType, so the second test holds whenever the first
                ' does; this is the Boolean branch.
                If ((Me.baseType Is GetType(Boolean))  _
                            AndAlso (Me.baseType.BaseType Is GetType(System.ValueType))) Then
                    If ((value Is Nothing)  _
                                AndAlso ((Not (context) Is Nothing)  _
                                AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false))) Then
                        ' A missing Boolean is shown as empty text rather than False, but only
                        ' when the value itself is Nothing.
                        Return ""
                    End If
                    Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
                End If
                ' Other types, such as the unsigned integers and DateTime, show blank whenever the
                ' property's ShouldSerialize method reports the value absent, even though the
                ' getter returned 0 or MinValue. For example, a missing Partitions shows empty
                ' instead of 0.
                If ((Not (context) Is Nothing)  _
                            AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                    Return ""
                End If
                Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
            End Function
        End Class
        
        ''' <summary>
        ''' ExpandableObjectConverter lets a property grid open SystemProperties as a nested list of
        ''' the WMI system properties.
        ''' </summary>
        <TypeConverter(GetType(ExpandableObjectConverter))>  _
        Public Class ManagementSystemProperties
            
            ''' <summary>
            ''' The same object the outer wrapper reads, so these values always describe the wrapped
            ''' instance.
            ''' </summary>
            Private PrivateLateBoundObject As System.Management.ManagementBaseObject
            
            Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
                MyBase.New
                PrivateLateBoundObject = ManagedObject
            End Sub
            
            <Browsable(true)>  _
            Public ReadOnly Property GENUS() As Integer
                Get
                    ' Reads the WMI __GENUS system property; the cast assumes WMI returns it as a
                    ' number.
                    Return CType(PrivateLateBoundObject("__GENUS"),Integer)
                End Get
            End Property
            
            <Browsable(true)>  _
            Public ReadOnly Property [CLASS]() As String
                Get
                    ' Raw __CLASS value; ManagementClassName adds a fallback to it, but this
                    ' property does not.
                    Return CType(PrivateLateBoundObject("__CLASS"),String)
                End Get
            End Property
            
            <Browsable(true)>  _
            Public ReadOnly Property SUPERCLASS() As String
                Get
                    Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
                End Get
            End Property
            
            <Browsable(true)>  _
            Public ReadOnly Property DYNASTY() As String
                Get
                    Return CType(PrivateLateBoundObject("__DYNASTY"),String)
                End Get
            End Property
            
            <Browsable(true)>  _
            Public ReadOnly Property RELPATH() As String
                Get
                    ' Relative path of the instance, which includes its key values when the
                    ' instance has a path.
                    Return CType(PrivateLateBoundObject("__RELPATH"),String)
                End Get
            End Property
            
            <Browsable(true)>  _
            Public ReadOnly Property PROPERTY_COUNT() As Integer
                Get
                    Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
                End Get
            End Property
            
            <Browsable(true)>  _
            Public ReadOnly Property DERIVATION() As String()
                Get
                    ' Ancestor class list; CheckIfProperClass searches the same __DERIVATION value
                    ' to accept subclass instances.
                    Return CType(PrivateLateBoundObject("__DERIVATION"),String())
                End Get
            End Property
            
            <Browsable(true)>  _
            Public ReadOnly Property SERVER() As String
                Get
                    Return CType(PrivateLateBoundObject("__SERVER"),String)
                End Get
            End Property
            
            <Browsable(true)>  _
            Public ReadOnly Property [NAMESPACE]() As String
                Get
                    Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
                End Get
            End Property
            
            <Browsable(true)>  _
            Public ReadOnly Property PATH() As String
                Get
                    ' Full WMI path including server and namespace. It can be Nothing for an
                    ' object that has no path yet, such as one from CreateInstance before
                    ' CommitObject.
                    Return CType(PrivateLateBoundObject("__PATH"),String)
                End Get
            End Property
        End Class
        
        '''<summary>
        '''  Valores de disponibilidad de Win32_DiskDrive.
        '''</summary>
        Public Enum AvailabilityValues
            
            ''' <summary>
            ''' Numbers follow the Availability codes listed in the property's description, for
            ''' example 3 for full power and 15 for power-save standby. Value 0 is left free for
            ''' NULL_ENUM_VALUE, which the getter returns when the value is absent.
            ''' </summary>
            Otros = 1
            
            Desconocido = 2
            
            Funcionar_Energía_completa = 3
            
            Advertencia = 4
            
            En_prueba = 5
            
            No_aplicable = 6
            
            Apagado = 7
            
            Sin_conexión_a_la_red = 8
            
            Inactivo = 9
            
            Disminución_de_nivel = 10
            
            No_instalado = 11
            
            Error_de_instalación = 12
            
            Ahorro_de_energía_desconocido = 13
            
            Ahorro_de_energía_modo_de_bajo_consumo = 14
            
            Ahorro_de_energía_suspensión = 15
            
            Ciclo_de_energía = 16
            
            Ahorro_de_energía_advertencia = 17
            
            Pausado = 18
            
            No_está_listo = 19
            
            No_configurado = 20
            
            ''' <summary>
            ''' The member name is kept as the English WMI term.
            ''' </summary>
            Quiesced = 21
            
            '''<summary>
            '''  NULL enumeradores valor 
            '''</summary>
            NULL_ENUM_VALUE = 0
        End Enum
        
        '''<summary>
        '''  Valores de capacidades de Win32_DiskDrive.
        '''</summary>
        Public Enum CapabilitiesValues
            
            ''' <summary>
            ''' Here 0 is a real capability code, so NULL_ENUM_VALUE takes 13, one past the last
            ''' listed value.
            ''' </summary>
            Desconocido = 0
            
            Otros = 1
            
            Acceso_secuencial = 2
            
            Acceso_aleatorio = 3
            
            Permite_escritura = 4
            
            Cifrado = 5
            
            Compresión = 6
            
            Acepta_medios_extraíbles = 7
            
            Limpieza_manual = 8
            
            Limpieza_automática = 9
            
            Notificación_de_SMART = 10
            
            Acepta_medios_de_doble_cara = 11
            
            No_se_requiere_expulsión_previa_al_desmontaje = 12
            
            '''<summary>
            '''  NULL enumeradores valor 
            '''</summary>
            NULL_ENUM_VALUE = 13
        End Enum
        
        '''<summary>
        '''  Códigos de error del Administrador de configuraciones de Win32_DiskDrive.
        '''</summary>
        Public Enum ConfigManagerErrorCodeValues
            
            ''' <summary>
            ''' Members are numbered 0 to 31. Value 32 is reserved for NULL_ENUM_VALUE, so an absent
            ''' code is not confused with 0.
            ''' </summary>
            Este_dispositivo_funciona_correctamente_ = 0
            
            El_dispositivo_no_está_configurado_correctamente_ = 1
            
            Windows_no_puede_cargar_el_controlador_para_este_dispositivo_ = 2
            
            El_controlador_de_este_dispositivo_podría_estar_dañado_o_es_posible_que_su_sistema_tenga_poca_memoria_u_otros_recursos_ = 3
            
            Este_dispositivo_no_funciona_correctamente_Podría_estar_dañado_uno_de_sus_controladores_o_el_Registro_ = 4
            
            El_controlador_de_este_dispositivo_necesita_un_recurso_que_Windows_no_puede_administrar_ = 5
            
            La_configuración_de_inicio_de_este_dispositivo_está_en_conflicto_con_otros_dispositivos_ = 6
            
            No_se_puede_filtrar_ = 7
            
            Falta_el_controlador_del_dispositivo_ = 8
            
            Este_dispositivo_no_funciona_correctamente_porque_el_firmware_de_control_reporta_incorrectamente_los_recursos_del_dispositivo_ = 9
            
            No_puede_iniciar_este_dispositivo_ = 10
            
            Error_de_este_dispositivo_ = 11
            
            Este_dispositivo_no_encuentra_suficientes_recursos_libres_que_pueda_usar_ = 12
            
            Windows_no_puede_comprobar_los_recursos_de_este_dispositivo_ = 13
            
            El_dispositivo_no_puede_funcionar_correctamente_hasta_que_reinicie_su_equipo_ = 14
            
            Este_dispositivo_no_funciona_correctamente_porque_quizá_existe_un_problema_de_reenumeración_ = 15
            
            Windows_no_puede_identificar_todos_los_recursos_que_usa_este_dispositivo_ = 16
            
            Este_dispositivo_está_solicitando_un_tipo_de_recurso_desconocido_ = 17
            
            Reinstalar_los_controladores_de_este_dispositivo_ = 18
            
            Error_al_usar_el_cargador_VxD_ = 19
            
            Su_Registro_podría_estar_dañado_ = 20
            
            Error_del_sistema_pruebe_a_cambiar_el_controlador_de_este_dispositivo_Si_eso_no_funciona_consulte_la_documentación_del_hardware_Windows_quitará_este_dispositivo_ = 21
            
            Este_dispositivo_está_desactivado_ = 22
            
            Error_del_sistema_pruebe_a_cambiar_el_controlador_de_este_dispositivo_Si_eso_no_funciona_consulte_la_documentación_del_hardware_ = 23
            
            Este_dispositivo_no_está_presente_no_funciona_correctamente_o_no_tiene_todos_sus_controladores_instalados_ = 24
            
            Windows_sigue_configurando_este_dispositivo_ = 25
            
            ''' <summary>
            ''' The trailing 0 keeps this member name distinct from value 25, whose text is
            ''' otherwise identical.
            ''' </summary>
            Windows_sigue_configurando_este_dispositivo_0 = 26
            
            Este_dispositivo_no_tiene_una_configuración_de_registro_válida_ = 27
            
            Los_controladores_de_este_dispositivo_no_están_instalados_ = 28
            
            Este_dispositivo_está_deshabilitado_porque_su_firmware_no_le_proporcionó_los_recursos_requeridos_ = 29
            
            Este_dispositivo_utiliza_un_recurso_de_petición_de_interrupción_IRQ_que_usa_otro_dispositivo_ = 30
            
            Este_dispositivo_no_funciona_correctamente_porque_Windows_no_puede_cargar_los_controladores_requeridos_para_este_dispositivo_ = 31
            
            '''<summary>
            '''  NULL enumeradores valor 
            '''</summary>
            NULL_ENUM_VALUE = 32
        End Enum
        
        '''<summary>
        '''  Capacidades de administración de energía de Win32_DiskDrive.
        '''</summary>
        Public Enum PowerManagementCapabilitiesValues
            
            ''' <summary>
            ''' Value 0 is a real code here as well, so NULL_ENUM_VALUE is 8, one past the last
            ''' listed value.
            ''' </summary>
            Desconocido = 0
            
            Incompatible = 1
            
            Deshabilitado = 2
            
            Habilitado = 3
            
            Modos_de_ahorro_de_energía_establecidos_automáticamente = 4
            
            Estado_de_energía_configurable = 5
            
            Ciclo_de_energía_permitido = 6
            
            Se_admite_el_encendido_por_tiempo = 7
            
            '''<summary>
            '''  NULL enumeradores valor 
            '''</summary>
            NULL_ENUM_VALUE = 8
        End Enum
        
        '''<summary>
        '''  Valores de StatusInfo de Win32_DiskDrive.
        '''</summary>
        Public Enum StatusInfoValues
            
            ''' <summary>
            ''' Value 0 is unused by the listed statuses, so NULL_ENUM_VALUE is 0, and the
            ''' StatusInfo getter returns it when the value is absent.
            ''' </summary>
            Otros = 1
            
            Desconocido = 2
            
            Habilitado = 3
            
            Deshabilitado = 4
            
            No_aplicable = 5
            
            '''<summary>
            '''  NULL enumeradores valor 
            '''</summary>
            NULL_ENUM_VALUE = 0
        End Enum
    End Class
End Namespace
