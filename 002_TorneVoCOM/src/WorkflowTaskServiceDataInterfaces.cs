/*
 * Defines a two-value enum; the fixed GUID keeps its identity stable for COM.
 */
namespace TorneVoCOM
{
    [System.Runtime.InteropServices.GuidAttribute("A056CE04-B6DA-47BB-8B6C-EE8E9AC01578")]
    public enum WorkflowTaskServiceDataInterfaces
    {
        /// <summary>
        /// Values are implicit, 0 then 1, so reordering changes them.
        /// </summary>
        wtsWorkflowTaskCompleteParams,
        wtsWorkflowApprovalTaskListParams,

    }
}
