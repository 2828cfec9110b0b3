namespace CalneMex
{
    /// <summary>
    /// Coclass interface: the default interface's GUID, created as pelveVioMailScriptObjClass.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("6BDA3EC6-4908-11D7-81D4-00C04F790E87")]
    [global::System.Runtime.InteropServices.CoClassAttribute(typeof(global::CalneMex.pelveVioMailScriptObjClass))]
    public interface pelveVioMailScriptObj : global::CalneMex.IiManMailScriptObj, global::CalneMex.IiManMailScriptObjEvents_Event
    {
    }
}
