/*
 * Returns a workspace name, either taken straight from configuration or built from the team
 * project name and the machine name. isFwkWorkspace chooses between the infrastructure settings
 * and the current application's settings.
 */
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    /// <summary>
    /// Generation settings provider class that takes the environment into account.
    /// </summary>
    public class WorkspaceNameProvider
    {
        public string GetWorkspaceName(bool isFwkWorkspace, bool generateUniqueName = false)
        {
            // By default the configured name is returned unchanged.
            if (!generateUniqueName)
            {
                return GetWorkspaceNameFromConfig(isFwkWorkspace);
            }
            //Create workspace name using TEAMPROJECT-MACHINENAME
            var teamProjectName = GetTeamProjectName(isFwkWorkspace);
            // A unique name joins team project and machine, so project Alpha on machine BUILD01
            // gives Alpha-BUILD01 and each machine gets its own name.
            var machineName = System.Environment.MachineName;
            return teamProjectName + "-" + machineName;
        }

        private string GetTeamProjectName(bool isFwkTeamProject)
        {
            if (isFwkTeamProject)
            {
                return ApplicationOptions.Tfs.InfrastructureSettings.TeamProjectSetting.ProjectName;
            }
            return ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.ProjectName;
        }

        private string GetWorkspaceNameFromConfig(bool isFwkWorkspace)
        {
            if (isFwkWorkspace)
            {
                return ApplicationOptions.Tfs.InfrastructureSettings.GenerationSettings.GenerationWorkspaceName;
            }
            return ApplicationOptions.CurrentApplicationTeamProject.GenerationSettings.GenerationWorkspaceName;
        }
    }
}
