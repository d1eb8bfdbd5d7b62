using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Text;

namespace Shared
{
    /// <summary>
    /// Clase para medir el tiempo de ejecución 
    /// </summary>
    public class Timer
    {
        /// <summary>
        /// Reused for every measurement; Start resets it so each run begins at zero.
        /// </summary>
        private readonly Stopwatch stopWatch = new Stopwatch();
        private string description = string.Empty;//Descripción que ayudará a querer medir el tiempo de ejecución del bloque por la descripción
        private bool cursor;

        #region Propiedades

        /// <summary>
        /// Obtiene el tiempo de ejecucion en int64
        /// </summary>
        public long AsInteger
        {
            // Reading the value stops the timer and restores a cursor it changed, so later reads
            // return the same frozen time.
            get
            {
                Stop();
                return stopWatch.ElapsedMilliseconds;
            }
        }
        /// <summary>
        /// Obtiene el tiempo de ejecución en string
        /// </summary>
        public string Asstring
        {
            get
            {
                // Goes through AsInteger, so it also stops the timer. Example: 1500 elapsed
                // milliseconds gives "1500 milisegundos".
                return string.Concat(AsInteger, " milisegundos");
            }
        }
        /// <summary>
        /// Obtiene el tiempo de ejecutción en timespans
        /// </summary>
        public TimeSpan AsTimeSpan
        {
            get
            {
                // Stopping first makes the returned value final instead of still growing.
                Stop();
                return stopWatch.Elapsed;
            }
        }
        /// <summary>
        ///Obtiene el tiempo de ejecutción en timespans string
        /// </summary>
        public string AsTimeSpanString
        {
            get
            {
                // Uses the default TimeSpan format, e.g. one and a half seconds gives
                // "00:00:01.5000000".
                return AsTimeSpan.ToString();
            }
        }


        /// <summary>
        /// Descripción que ayudará a querer medir el tiempo de ejecución del bloque por la descripción.
        /// </summary>
        public string Description
        {
            set
            {
                description = value;
            }
            get
            {
                return description;
            }
        }
        #endregion


        #region Metodos

        /// <summary>
        /// Comenzar a medir el tiempo de ejecución
        /// </summary>
        public void Start()
        {
            // A running timer is stopped first so a wait cursor it set is restored before the new
            // run.
            if (stopWatch.IsRunning)
            {
                Stop();
            }

            // Reset clears the previous elapsed time; without it Start would add onto the last
            // measurement.
            stopWatch.Reset();
            stopWatch.Start();
        }
        /// <summary>
        /// Comenzar a medir el tiempo de ejecución y aparecer el cursor de cargando
        /// </summary>
        public void StartWithCursor()
        {
            Start();
            // The flag is set only after the cursor changes, so Stop restores it exactly once.
            GUI.HourGlass();
            cursor = true;
        }
        /// <summary>
        /// Finalizar la medición del tiempo de ejecución
        /// </summary>
        public void Stop()
        {
            if (stopWatch.IsRunning)
            {
                stopWatch.Stop();
            }
            // Restores only when this timer changed the cursor, and clears the flag so a second
            // Stop leaves the cursor alone.
            if (cursor)
            {
                cursor = false;
                GUI.RestoreCursor();
            }
        }

        #endregion
    }


    /// <summary>
    /// Clase para medir varias mediciones de tiempo proceso
    /// </summary>
    public static class Chronometer
    {
        /// <summary>
        /// Index 0 is the main chronometer; the list is never left empty because the constructor
        /// and Remove both add one.
        /// </summary>
        private static readonly List<Timer> lsTimer;

        #region Propieadedes


        /// <summary>
        /// Obtiene el tiempo de ejecucion en int64
        /// </summary>
        public static long AsInteger
        {
            // Reads index 0, which always exists, and stops the main timer.
            get { return lsTimer[0].AsInteger; }
        }
        /// <summary>
        /// Obtiene el tiempo de ejecución en string
        /// </summary>
        public static string AsString
        {
            get { return lsTimer[0].Asstring; }
        }
        /// <summary>
        /// Obtiene el tiempo de ejecutción en timespans
        /// </summary>
        public static TimeSpan AsTimeSpan
        {
            get { return lsTimer[0].AsTimeSpan; }
        }

        /// <summary>
        /// Obtiene el tiempo de ejecutción en timespans string
        /// </summary>
        public static string AsTimeSpanString
        {
            get { return lsTimer[0].AsTimeSpanString; }
        }

        /// <summary>
        /// Número de cronometros registrados.
        /// </summary>
        public static int Count
        {
            get
            {
                return lsTimer.Count;
            }
        }
        /// <summary>
        /// Descripción que ayudará a querer medir el tiempo de ejecución del bloque por la descripción.
        /// </summary>
        public static string Description
        {
            set
            {
                lsTimer[0].Description = value;
            }
            get
            {
                return lsTimer[0].Description;
            }
        }

        #endregion

        static Chronometer()
        {
            // The capacity is only a starting size; Add then creates the main timer at index 0.
            lsTimer = new List<Timer>(2);
            Add();
        }

        #region Métodos

        /// <summary>
        /// Comienza a medir el tiempo de ejecución del cronometro principal
        /// </summary>
        public static void Start()
        {
            // Members(0) is never null here because the list always holds at least one timer.
            Members(0).Start();
        }
        /// <summary>
        /// Comienza a medir el tiempo de ejecución del cronometro principal
        /// </summary>

        /// <param name="description">Descripción descriptiva</param>
        public static void Start(string description)
        {
            Start();
            // The description is set after Start, which does not touch it.
            Members(0).Description = description;
        }
        /// <summary>
        /// Comienza a medir el tiempo de ejecución del cronometro principal y aparecer el cursor de cargando
        /// </summary>
        public static void StartWithCursor()
        {
            Members(0).StartWithCursor();
        }
        /// <summary>
        /// Comienza a medir el tiempo de ejecución del cronometro principal y aparecer el cursor de cargando
        /// </summary>
        /// <param name="description">Descripción descriptiva</param>
        public static void StartWithCursor(string description)
        {
            Timer tm = Members(0);
            tm.StartWithCursor();
            tm.Description = description;
        }
        /// <summary>
        /// finaliza la mediciòn del tiempo de ejecución del cronometro principal
        /// </summary>
        public static void Stop()
        {
            Members(0).Stop();
        }
        /// <summary>
        /// finaliza la mediciòn del tiempo de ejecución del cronometro secundario
        /// </summary>
        public static void Stop(int index)
        {
            // An index out of range makes Members return null, so this call throws
            // NullReferenceException.
            Members(index).Stop();
        }
        /// <summary>
        /// Agrega un nuevo cronometro secundario
        /// </summary>
        /// <returns>Obtiene el índice</returns>
        public static int Add()
        {
            lsTimer.Add(new Timer());
            // Returns the position of the new timer, e.g. the first timer added after the main one
            // gets index 1.
            return Count - 1;
        }
        /// <summary> 
        /// Agrega un nuevo cronometro secundario
        /// </summary>  
        /// <param name="description">Descripción descriptiva</param>
        /// <returns>Obtiene el índice</returns>
        public static int Add(string description)
        {
            Add();
            Last.Description = description;
            return Count - 1;
        }
        /// <summary> 
        /// Agrega un nuevo cronometro secundario y comienza a medir el tiempo de ejecución del mismo
        /// </summary>  
        /// <param name="description">Descripción descriptiva</param>
        /// <returns>Obtiene el índice</returns>
        public static int AddAndStart(string description, bool starWithCursor)
        {
            Add(description);
            if (starWithCursor)
            {
                Last.StartWithCursor();
            }
            else
            {
                Last.Start();
            }

            return Count - 1;
        }

        /// <summary>
        /// Obtiene una ocurrencia del cronometro principal o secundario
        /// </summary>
        public static Timer Last
        {
            // When no other timers were added, Last is the main timer.
            get { return Members(Count - 1); }
        }
        /// <summary>
        /// Eliminar posición de cronometro
        /// </summary>
        public static void Remove(int index)
        {
            Timer t = Members(index);
            t.Stop();
            lsTimer.Remove(t);
            // Removing the only timer creates a new main one, so index 0 stays valid.
            if (lsTimer.Count == 0)
            {
                Add();
            }
        }
        /// <summary>
        /// Eliminar ultimo cronometro.
        /// </summary>
        public static void RemoveLast()
        {
            Remove(Count - 1);
        }
        /// <summary>
        /// Borra todos los cronometros
        /// </summary>
        public static void Clear()
        {
            // Stops at one timer; the main timer at index 0 is kept and its elapsed time is not
            // reset.
            while (Count != 1)
                RemoveLast();
        }


        /// <summary>Obtiene un cronometro</summary>
        /// <param name="index">Indice del cronómetro</param>  
        /// <returns>Obtiene una ocurrencia del cronometro principal o secundario</returns>
        public static Timer Members(int index)
        {
            // An out-of-range index gives null instead of an exception; callers must check the
            // result.
            if (index < Count & index >= 0)
                return lsTimer[index];
            else
                return null;
        }
        /// <summary>
        /// Muestra un mensaje con el tiempo de ejecución del cronometro principal
        /// </summary>
        /// <param name="pMensage">mesaje a mostrar</param>
        public static void Show(string pMensage)
        {
            // The time comes from the main timer, and reading it stops that timer.
            GUI.ShowMessage(pMensage + AsTimeSpanString);
        }
        /// <summary>
        /// Muestra un mensaje con el tiempo de ejecución del último cronometro principal ó secundario.
        /// </summary>
        public static void Show()
        {
            // The label and the time both come from the last timer; reading the time stops it.
            string text = (string.IsNullOrEmpty(Last.Description) == false) ? Last.Description + " : " + Last.AsTimeSpanString : "Tiempo : " + Last.AsTimeSpanString;
            GUI.ShowMessage(text);
        }
        /// <summary>
        /// Muestra un mensaje con el tiempo de ejecución del cronometro principal y los secundarios.
        /// </summary>
        public static void ShowAll()
        {
            // The capacity is the number of timers, not characters; it is only a starting size.
            StringBuilder sb = new StringBuilder(lsTimer.Count);
            sb.AppendLine("Tiempo : \n");
            foreach (Timer item in lsTimer)
            {
                // Reading each timer's time stops that timer.
                sb.AppendLine(string.Format("{0} : {1}", item.Description, item.AsTimeSpanString));
            }
            GUI.ShowMessage(sb.ToString());
        }
        #endregion
    }
}
