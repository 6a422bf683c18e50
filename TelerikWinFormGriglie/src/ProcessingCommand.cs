using System;
using Vintasoft.Imaging;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Applies image processing commands to an image.
    /// </summary>
    public class ProcessingCommand
    {
        #region Fields

        /// <summary>
        /// The image processing command to execute.
        /// </summary>
        Vintasoft.Imaging.ImageProcessing.ProcessingCommandBase _command;
        Vintasoft.Imaging.VintasoftImage _image;

        #endregion



        #region Constructors

                      
        /// <summary>
        /// Initializes a new instance of the <see cref="ProcessingCommand"/> class.
        /// </summary>
        /// <param name="command">The image processing command.</param>
        /// <param name="image">The image to process.</param>
        public  ProcessingCommand(Vintasoft.Imaging.ImageProcessing.ProcessingCommandBase command,Vintasoft.Imaging.VintasoftImage image)
        {
            
            _command = command;
            _image = image;

        }
        public ProcessingCommand(Vintasoft.Imaging.VintasoftImage image)
        {
           
            _image = image;

        }

        #endregion




        #region Methods

        /// <summary>
        /// Executes the processing command in place on the image.
        /// </summary>
        public void Execute()
        {
            try
            {
                _command.ExecuteInPlace(_image);

            }
            catch (Exception ex)
            {
            }
        }
        public void ExecuteRotate(float  angle)
        {
            try
            {

                _command = new Vintasoft.Imaging.ImageProcessing.Transforms.RotateCommand(angle, System.Drawing.Color.Black);
                _command.ExecuteInPlace(_image);

            }
            catch (Exception ex)
            {
            }
        }



       

       


       
       


       
        #endregion
             
    }
}
