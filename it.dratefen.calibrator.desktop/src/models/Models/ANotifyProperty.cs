/*
 * Base for models that raise PropertyChanged: subclasses call raiseEvent with one property name or
 * raiseEvents with several. The default null name, under the interface's convention, means that
 * every property changed.
 */
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace it.dratefen.calibrator.desktop.models.Models
{
    public class ANotifyProperty : INotifyPropertyChanged
    {
        public event PropertyChangedEventHandler PropertyChanged;

        protected void raiseEvent(string name = null)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(name));
        }

        protected void raiseEvents(string[] names)
        {
            foreach (string name in names)
            {
                this.raiseEvent(name);
            }
        }
    }
}
