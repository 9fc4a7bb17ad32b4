/*
 * Builds a tool configuration from console answers and saves it, optionally encrypted. The user
 * decides whether a customization level applies and, if so, enters it as a byte. The finished
 * object and the encryption choice then go to DeveloperUtility.SaveToolConfiguration.
 */
using System;

namespace SolraDex.AlyCE.ProjectGenerator.IniFileGen
{
    class Program
    {
        static void Main(string[] args)
        {
            Console.WriteLine("Abilita la gestione dei livelli di personalizzazione(y per abilitare):\n");
            var l_answer = Console.ReadLine();
            var l_toolConfiguration = new DeveloperSettings.ToolConfiguration();
            // Only an exact "y" enables the level; "Y" or " y" count as no, unlike the
            // case-insensitive encryption check below.
            if (String.Equals("y",l_answer))
            {
                l_toolConfiguration.EnableCustomizationLevel = true;
                byte l_customizationLevel;
                // Repeats until the input parses as 0–255, so "256" or "-1" prompts again.
                while (true)
                {
                    Console.WriteLine("Inserisci il livello di personalizzazione da configurare (deve essere un byte valido):\n");
                    var l_customizationLevelString = Console.ReadLine();
                    if (byte.TryParse(l_customizationLevelString, out l_customizationLevel)) break;
                }
                l_toolConfiguration.CustomizationLevel = l_customizationLevel;
            }
            else
            {
                l_toolConfiguration.EnableCustomizationLevel = false;
            }

            Console.WriteLine("Salvataggio criptato(y per abilitare):\n");
            var l_saveEncryptedAnswer = Console.ReadLine();
            var l_json = l_toolConfiguration.ToJson();
            DeveloperSettings.DeveloperUtility.SaveToolConfiguration(l_toolConfiguration, String.Equals("y",l_saveEncryptedAnswer,StringComparison.InvariantCultureIgnoreCase));
            Console.WriteLine("File ProgectGenerator.ini generato...\nPremi un taasto per terminare...");
            // Waits for a key so the console stays open after saving.
            Console.ReadKey();
        }
    }
}
