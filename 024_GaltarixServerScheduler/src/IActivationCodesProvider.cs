namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// to initialize an extraction thread, information about how to get the corresponding
    /// activation codes are needed. This interface is introduced to abstract where the 
    /// initialization object is fetched from. See for example the SchedulerImpl class.
    /// </summary>
    public interface IActivationCodesProvider
    {
        /// <summary>
        /// Returns null when no activation codes are available.
        /// </summary>
        Galtarix.Server.Scheduler.Interface.InitSchedulerObject ActivationCodes { get; }
    }
}
