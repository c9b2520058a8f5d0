' Integer bit masks for registry key access, privilege attribute states and token access, where
' the composite members are built by Or-ing the single bits.
Option Strict On
Option Explicit On
Option Compare Binary

Friend Enum KeyAccessRights As Integer
    QUERY_VALUE = &H1
    SET_VALUE = &H2
    CREATE_SUB_KEY = &H4
    ENUMERATE_SUB_KEYS = &H8
    NOTIFY = &H10
    CREATE_LINK = &H20
    STANDARD_RIGHTS_READ = &H20000
    STANDARD_RIGHTS_WRITE = &H20000
    STANDARD_RIGHTS_REQUIRED = &HF0000
    SYNCHRONIZE = &H100000
    STANDARD_RIGHTS_ALL = &H1F0000
    ''' <summary>
    ''' The combined masks work out to READ = &amp;H20019, WRITE = &amp;H20006 and ALL_ACCESS =
    ''' &amp;HF003F, and SYNCHRONIZE is not part of any of them.
    ''' </summary>
    READ = STANDARD_RIGHTS_READ Or QUERY_VALUE Or ENUMERATE_SUB_KEYS Or NOTIFY
    WRITE = STANDARD_RIGHTS_WRITE Or SET_VALUE Or CREATE_SUB_KEY
    ALL_ACCESS = STANDARD_RIGHTS_REQUIRED Or QUERY_VALUE Or SET_VALUE Or CREATE_SUB_KEY Or ENUMERATE_SUB_KEYS Or NOTIFY Or CREATE_LINK
End Enum

<Flags()>
Public Enum SePrivilegeAction As Integer
    EnabledByDefault = &H1
    Enabled = &H2
    Removed = &H4
    ''' <summary>
    ''' This is the top bit, so the member's value is negative as an Integer.
    ''' </summary>
    UsedForAccess = CType(&H80000000, Integer)
End Enum

<Flags()>
Public Enum TokenAccessRight As Integer
    ASSIGN_PRIMARY = &H1
    DUPLICATE = &H2
    IMPERSONATE = &H4
    QUERY = &H8
    QUERY_SOURCE = &H10
    ADJUST_PRIVILEGES = &H20
    ADJUST_GROUPS = &H40
    ADJUST_DEFAULT = &H80
    ADJUST_SESSIONID = &H100
End Enum
