namespace VBIDE
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Coclass interface of ProjectTemplateClass.
    /// </summary>
    [CoClass(typeof(ProjectTemplateClass))]
    public interface ProjectTemplate : _ProjectTemplate, ProjectTemplateEvents_Event
    {
    }
}
