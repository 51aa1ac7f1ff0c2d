namespace BRATEZA.DataStorage
{
    /// <summary>
    /// A firmware file of the library: data is the record as CCrypt encrypted it.
    /// </summary>
    public class CFirmwareData
    {
        public string FileName = "";
        public string Version = "";
        public string data = "";

        public static CFirmwareData Create()
        {
            return new CFirmwareData();
        }
    }
}
