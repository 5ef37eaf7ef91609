// Stand-in for DymoSDK.Interfaces.IDymoLabel: a label loaded from its file.
using System.Collections.Generic;

namespace DymoSDK.Interfaces
{
    public interface IDymoLabel
    {
        void LoadLabelFromFilePath(string path);
        IEnumerable<ILabelObject> GetLabelObjects();
        void UpdateLabelObject(ILabelObject labelObject, string value);
        byte[] GetPreviewLabel();
    }
}
