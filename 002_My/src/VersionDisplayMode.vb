'''<summary>
''' Determines the level of detail included in a version number
'''</summary>
Public Enum VersionDisplayMode
    ''' <summary>
    ''' Major and Minor
    ''' </summary>
    MajorMinor = 0
    ''' <summary>
    ''' Major, Minor, and Build
    ''' </summary>
    MajorMinorBuild = 1
    ''' <summary>
    ''' Major, Minor, Build, and Revision
    ''' </summary>
    MajorMinorBuildRevision = 2
End Enum
