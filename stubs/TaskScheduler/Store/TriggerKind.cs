// Part of the Task Scheduler stand-in: the kinds of schedule a stored trigger has.
namespace TaskSchedulerStandIn
{
    internal enum TriggerKind
    {
        Once,
        Daily,
        Weekly,
        Monthly
    }
}
