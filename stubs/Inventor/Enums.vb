' Stand-in for the Inventor CAD host (no Inventor here): the enumerations NorlaTo uses.
Namespace Inventor

    ''' <summary>
    ''' These numbers are not the values that Inventor's own enumerations carry; its document and
    ''' unit values, for example, are large constants. Only the member names carry over, so stored
    ''' or compared integers do not.
    ''' </summary>
    Public Enum DocumentTypeEnum
        kPartDocumentObject = 1
        kAssemblyDocumentObject = 2
    End Enum

    Public Enum PartFeatureOperationEnum
        kJoinOperation = 1
        kCutOperation = 2
    End Enum

    Public Enum PartFeatureExtentDirectionEnum
        kSymmetricExtentDirection = 1
    End Enum

    Public Enum PatternComputeTypeEnum
        kIdenticalCompute = 0
        kOptimizedCompute = 1
    End Enum

    Public Enum PatternSpacingTypeEnum
        kDefault = 0
    End Enum

    Public Enum PatternOrientationEnum
        kIdentical = 0
    End Enum

    Public Enum LineTypeEnum
        kContinuousLineType = 0
        kDashDottedLineType = 1
    End Enum

    Public Enum SplineFitMethodEnum
        kACADSplineFit = 0
        kSmoothSplineFit = 1
        kSweetSplineFit = 2
    End Enum

    ''' <summary>Kinds of sketch constraints the stand-in records.</summary>
    Public Enum ObjectTypeEnum
        kGroundConstraintObject = 1
        kHorizontalConstraintObject
        kVerticalConstraintObject
        kCoincidentConstraintObject
        kEqualLengthConstraintObject
        kEqualRadiusConstraintObject
        kParallelConstraintObject
        kTangentConstraintObject
        kConcentricConstraintObject
        kCollinearConstraintObject
        kPerpendicularConstraintObject
        kMidpointConstraintObject
    End Enum

    Public Enum DimensionOrientationEnum
        kHorizontalDim = 0
        kVerticalDim = 1
        kAlignedDim = 2
    End Enum

    Public Enum UnitsTypeEnum
        kCentimeterLengthUnits = 0
        kMillimeterLengthUnits = 1
        kInchLengthUnits = 2
    End Enum

    Public Enum ViewOrientationTypeEnum
        kIsoTopRightViewOrientation = 1
    End Enum

    Public Enum DisplayModeEnum
        kHiddenEdgeRendering = 1
    End Enum

End Namespace
