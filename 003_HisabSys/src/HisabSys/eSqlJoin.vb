' Join shapes between source and target: all rows, matches only, missing only, or combined.
Namespace HisabSys
Public Enum eSqlJoin
    SourceAllTargetMatches
    TargetMissingsOnly
    TargetAllSourceMatches
    SourceMissingsOnly
    BothMatchingsOnly
    BothMissingsOnly
    BothCombinedAll
End Enum
End Namespace
