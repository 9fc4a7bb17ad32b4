using System;
using System.IO;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.OxIO
{
    /// <summary>
    /// Interface d'access en lecture ecriture d'un objet stream
    /// </summary>
    public interface IManagerStream : IDisposable
    {
        /// <summary>
        /// récuperer le flux courant
        /// </summary>
        Stream Flux
        { get;}
        /// <summary>
        /// Move permettant de spécifier si l'objet Flux peut être disposer automatiqument ou pas
        /// </summary>
        bool LeaveToOpen { get;}
        /// <summary>
        /// returne true si le flux est null
        /// </summary>
        bool FluxIsNull
        {
            // Check this before touching Flux, Length or Position.
            get;
        }
        /// <summary>
        /// vrais si on peut intervenir sur la position de la stream
        /// false if stream closed
        /// </summary>
        bool CanSeek { get;}

        /// <summary>
        /// Close the stream
        /// </summary>
        void Close();
        /// <summary>
        /// Si peut lire
        /// </summary>
        bool CanRead{ get;}
        /// <summary>
        /// Si peut écrire
        /// </summary>
        bool CanWrite { get;}
        /// <summary>
        /// Recupere la longueur en cours de l'object de type long
        /// </summary>
        long Length { get;}
        /// <summary>
        /// Position de l'object de type long
        /// </summary>
        long LongPosition { 
            // Full 64-bit position; prefer it for streams that may exceed int range.
            get;
            // Setting it requires CanSeek to be true.
            set;
        }
        /// <summary>
        /// Position de l'object de type int
        /// </summary>
        int Position { 
            // Int view of the position; a stream longer than int.MaxValue bytes cannot be
            // represented here, so use LongPosition.
            get;
            // Setting it requires CanSeek to be true.
            set;
        }
        /// <summary>
        /// Aller en position de lecture sur le flux pour intérragire avec le buffer
        /// </summary>
        /// <param name="buffer">Le buffer à lire</param>
        /// <param name="offset">origine dans le buffer</param>
        /// <param name="count">longueur à lire</param>
        void Read(
                byte[] buffer,
                int offset,
                int count
                );
        /// <summary>
        /// Aller en position d'écriture du flux et écrit à partir de la position courrante
        /// </summary>
        /// <param name="buffer">le buffer à écrire</param>
        /// <param name="offset">origine dans le buffer</param>
        /// <param name="count">longueur du buffer à lire </param>
        void Write(
                    byte [] buffer,
                    int offset, 
                    int count
                    );

    }
}
