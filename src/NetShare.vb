''' <summary>
''' Values match the Win32 RESOURCETYPE constants. The UInteger base lets Unknown hold all 32 bits.
''' </summary>
Public Enum ResourceType As UInteger
    'RESOURCETYPE_ANY specifies that the network resources that are enumerated are of all types, 
    Any = &H0
    'RESOURCETYPE_DISK specifies that the network resources that are enumerated are only disk resources.
    Disk = &H1
    'RESOURCETYPE_PRINT specifies that the network resources that are enumerated are only print resources.
    Print = &H2
    'RESOURCETYPE_RESERVED specifies that the network resources that are enumerated are all types of resources
    Reserved = &H8
    ''' <summary>
    ''' This is &amp;HFFFFFFFF, all bits set, which only fits because the base type is unsigned.
    ''' </summary>
    Unknown = &HFFFFFFFFUI
End Enum

''' <summary>
''' These are single values, not flags. Remembered (3) equals Connected Or GlobalNet numerically, so
''' OR-ing scopes would be ambiguous.
''' </summary>
Public Enum ResourceScope As UInteger
    'RESOURCE_CONNECTED specifies that the current enumeration is only of connected resources.
    Connected = &H1
    'RESOURCE_GLOBALNET specifies that the current enumeration is of all 
    'resources on the network. The LPNETRESOURCE specifies a resource 
    'container to be enumerated or NULL if enumerating the top level of 
    'a network.
    GlobalNet = &H2
    'RESOURCE_REMEMBERED specifies that the current enumeration is only of remembered connections.
    Remembered = &H3
    'The enumeration is of recent connections.
    Recent = &H4
    'The enumeration is of a specific container within the network. 
    'Providers should copy the LPNETRESOURCE data structure returned to the EnumResource 
    'buffer and set the fields to specify the container enumerated. 
    Context = &H5
End Enum

''' <summary>
''' Usage values are bit flags that may be combined. All is &amp;H1 Or &amp;H2 Or &amp;H10 =
''' &amp;H13. Reserved uses the top bit, which needs the unsigned base type.
''' </summary>
Public Enum ResourceUsage As UInteger
    'RESOURCEUSAGE_CONNECTABLE specifies that the enumerated resources can be passed to the NPAddConnection function to make a connection. This usage flag is mutually exclusive with RESOURCEUSAGE_CONTAINER.
    Connectable = &H1
    'RESOURCEUSAGE_CONTAINER specifies that the enumerated resources are containers.
    Container = &H2
    'RESOURCEUSAGE_NOLOCALDEVICE
    NoLocalDevice = &H4
    'RESOURCEUSAGE_SIBLING
    Sibling = &H8
    'RESOURCEUSAGE_ATTACHED specifies that the resource must be attached to be used
    Attached = &H10
    'All
    All = (Connectable Or Container Or Attached)
    'RESOURCEUSAGE_RESERVED specifies the NETRESOURCE structure passed in is a pointer to a NETRESOURCE structure.
    'This value is not supported on Windows 95/98.
    Reserved = &H80000000UI
End Enum

''' <summary>
''' These are consecutive codes from 0 to 11 that are compared by value, not combined.
''' </summary>
Public Enum ResourceDisplayType As UInteger
    Generic = &H0
    Domaim = &H1
    Server = &H2
    Share = &H3
    File = &H4
    Group = &H5
    Network = &H6
    Root = &H7
    ShareAdmin = &H8
    Directory = &H9
    Tree = &HA
    NDSContainer = &HB
End Enum
