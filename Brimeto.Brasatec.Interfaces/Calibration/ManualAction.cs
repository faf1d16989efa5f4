namespace Brimeto.Brasatec.Interfaces.Calibration
{
    public enum ManualAction
    {
        AdjustFocus = 0,
        AimToTarget = 1,
        MCA_ChangePosition = 2,
        MCA_MeasureLoop = 3,
        MCA_Rotate = 4,
        MCA_Rotate3D = 5,
        PointLaserToTarget = 6,

        // Other spellings callers use; each has the value of the member it stands for.
        MCA_AdjustFocus = AdjustFocus,
        MCA_AimToTarget = AimToTarget,
    }
}
