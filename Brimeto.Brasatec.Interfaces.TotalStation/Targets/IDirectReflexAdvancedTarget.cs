namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IDirectReflexAdvancedTarget : IDirectReflexTarget, ITarget
    {
        double DRSearchRangeMax { get; set; }

        double DRSearchRangeMaxLimit { get; }

        double DRSearchRangeMin { get; set; }

        double DRSearchRangeMinLimit { get; }

        bool UseWeakSignal { get; set; }
    }
}
