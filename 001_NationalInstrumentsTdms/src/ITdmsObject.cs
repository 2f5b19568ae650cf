namespace NationalInstruments.Tdms
{
    /// <include file='Doc/ITdmsObject.xml' path='TdmsObjects/Class[@name="ITdmsObject"]/docs/*'/>
    public interface ITdmsObject
    {
        /// <include file='Doc/ITdmsObject.xml' path='TdmsObjects/Class[@name="ITdmsObject"]/members/member[@name="P:Name"]/docs/*'/>
        string Name {get;}

        /// <include file='Doc/ITdmsObject.xml' path='TdmsObjects/Class[@name="ITdmsObject"]/members/member[@name="P:Parent"]/docs/*'/>
        ITdmsContainerObject Parent {get;}
    }
}
