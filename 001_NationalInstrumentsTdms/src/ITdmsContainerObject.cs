namespace NationalInstruments.Tdms
{
    using System.Collections.Generic;

    /// <include file='Doc/ITdmsContainerObject.xml' path='TdmsContainerObject/Class[@name="ITdmsContainerObject"]/docs/*'/>
    public interface ITdmsContainerObject : ITdmsObject
    {
        /// <include file='Doc/ITdmsContainerObject.xml' path='TdmsContainerObject/Class[@name="ITdmsContainerObject"]/members/member[@name="P:Description"]/docs/*'/>
        string Description {get;}

        /// <include file='Doc/ITdmsContainerObject.xml' path='TdmsContainerObject/Class[@name="ITdmsContainerObject"]/members/member[@name="M:GetProperties"]/docs/*'/>
        TdmsPropertyCollection GetProperties();

        /// <summary>
        /// Gets child ITdmsContainerObjects of this object.
        /// </summary>
        /// <returns>The child ITdmsContainerObject of this object.</returns>
        IEnumerable<ITdmsContainerObject> GetChildren();
    }
}
