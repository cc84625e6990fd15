/*
 * Stand-in for the KP1510 clock and its maker's native library Keypass1510.dll, which can't be
 * had here. Built as a shared library under the name Mono loads for "Keypass1510.dll".
 * The clock's memory is kept in plain text files in the folder named by the environment
 * variable KP1510_RELOGIO, else "relogio" beside this library:
 *   relogio.txt    name=value lines: serie, mac, firmware, gateway, chave (communication key),
 *                  hora (set by the date and time command)
 *   empregados.txt PIS|name|password|card|CPF|user type
 *   digitais.txt   PIS|finger|template
 *   marcacoes.txt  NSR|ddMMyyyy|HHmm|PIS
 *   empregador.txt the employer last sent
 * Every call answers as the clock does: 1 done, -1 communication failure (a key other than the
 * clock's), -2 command failed, -5 invalid parameters.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <time.h>
#include <libgen.h>

#define OK 1
#define FALHA_COMUNICACAO -1
#define FALHA_EXECUTAR_COMANDO -2
#define PARAMETROS_INVALIDOS -5
#define LINHA 4096

static void caminho(char *saida, const char *arquivo)
{
    const char *pasta = getenv("KP1510_RELOGIO");
    char biblioteca[LINHA], padrao[LINHA];
    if (pasta == NULL || *pasta == '\0') {
        Dl_info info;
        dladdr((void *)caminho, &info);
        strncpy(biblioteca, info.dli_fname, LINHA - 1);
        biblioteca[LINHA - 1] = '\0';
        snprintf(padrao, LINHA, "%.4000s/relogio", dirname(biblioteca));
        pasta = padrao;
    }
    mkdir(pasta, 0755);
    snprintf(saida, LINHA, "%.4000s/%s", pasta, arquivo);
}

static void limpar_fim(char *linha)
{
    linha[strcspn(linha, "\r\n")] = '\0';
}

/* Reads a name=value from relogio.txt; the default when it is absent. */
static void config(const char *nome, const char *padrao, char *valor)
{
    char arquivo[LINHA], linha[LINHA];
    size_t tamanho = strlen(nome);
    FILE *f;
    strcpy(valor, padrao);
    caminho(arquivo, "relogio.txt");
    if ((f = fopen(arquivo, "r")) == NULL)
        return;
    while (fgets(linha, LINHA, f)) {
        limpar_fim(linha);
        if (strncmp(linha, nome, tamanho) == 0 && linha[tamanho] == '=') {
            strcpy(valor, linha + tamanho + 1);
            break;
        }
    }
    fclose(f);
}

/* Removes the lines that start with the prefix; returns how many there were. */
static int remover(const char *nome_arquivo, const char *prefixo)
{
    char arquivo[LINHA], temporario[LINHA + 4], linha[LINHA];
    int removidas = 0;
    FILE *f, *t;
    caminho(arquivo, nome_arquivo);
    if ((f = fopen(arquivo, "r")) == NULL)
        return 0;
    snprintf(temporario, sizeof temporario, "%s.tmp", arquivo);
    t = fopen(temporario, "w");
    while (fgets(linha, LINHA, f)) {
        if (strncmp(linha, prefixo, strlen(prefixo)) == 0)
            removidas++;
        else
            fputs(linha, t);
    }
    fclose(f);
    fclose(t);
    rename(temporario, arquivo);
    return removidas;
}

static int existe(const char *nome_arquivo, const char *prefixo)
{
    char arquivo[LINHA], linha[LINHA];
    int achou = 0;
    FILE *f;
    caminho(arquivo, nome_arquivo);
    if ((f = fopen(arquivo, "r")) == NULL)
        return 0;
    while (!achou && fgets(linha, LINHA, f))
        achou = strncmp(linha, prefixo, strlen(prefixo)) == 0;
    fclose(f);
    return achou;
}

static void anexar(const char *nome_arquivo, const char *linha)
{
    char arquivo[LINHA];
    FILE *f;
    caminho(arquivo, nome_arquivo);
    f = fopen(arquivo, "a");
    fprintf(f, "%s\n", linha);
    fclose(f);
}

static void salvar_config(const char *nome, const char *valor)
{
    char linha[LINHA];
    snprintf(linha, LINHA, "%s=", nome);
    remover("relogio.txt", linha);
    snprintf(linha, LINHA, "%s=%s", nome, valor);
    anexar("relogio.txt", linha);
}

static int conectar(const char *chave)
{
    char chave_relogio[LINHA];
    config("chave", "0", chave_relogio);
    return chave != NULL && strcmp(chave, chave_relogio) == 0 ? OK : FALHA_COMUNICACAO;
}

static int recuperar(const char *chave, char *saida, const char *nome, const char *padrao)
{
    if (conectar(chave) != OK)
        return FALHA_COMUNICACAO;
    if (saida == NULL)
        return PARAMETROS_INVALIDOS;
    config(nome, padrao, saida);
    return OK;
}

/* Opens <folder>/<prefix>_<serial>.txt for a listing the program reads. */
static FILE *abrir_listagem(const char *pasta, const char *prefixo)
{
    char serie[LINHA], arquivo[LINHA * 2];
    config("serie", "0000000001", serie);
    snprintf(arquivo, sizeof arquivo, "%s/%s_%s.txt", pasta, prefixo, serie);
    return fopen(arquivo, "w");
}

int KP1510_RecuperarNumeroSerie(char *ip, char *chave, char *porta, char *numero_serie)
{
    return recuperar(chave, numero_serie, "serie", "0000000001");
}

int KP1510_RecuperarMacAddress(char *ip, char *chave, char *porta, char *mac)
{
    return recuperar(chave, mac, "mac", "00:00:00:00:00:01");
}

int KP1510_RecuperarVersaoFirmware(char *ip, char *chave, char *porta, char *versao)
{
    return recuperar(chave, versao, "firmware", "1.0");
}

int KP1510_RecuperarEnderecoIP(char *ip, char *chave, char *porta, char *endereco)
{
    return recuperar(chave, endereco, "ip", ip);
}

int KP1510_RecuperarGateWay(char *ip, char *chave, char *porta, char *gateway)
{
    return recuperar(chave, gateway, "gateway", "0.0.0.0");
}

int KP1510_RecuperarStatusEquipamento(char *ip, char *chave, char *porta, char *status)
{
    if (conectar(chave) != OK)
        return FALHA_COMUNICACAO;
    if (status != NULL)
        strcpy(status, "OK");
    return OK;
}

/* An empty date and time sets the clock to this machine's. */
int KP1510_ConfigurarDataHoraEquipamento(char *ip, char *chave, char *porta, char *data_hora)
{
    char agora[32];
    time_t t = time(NULL);
    if (conectar(chave) != OK)
        return FALHA_COMUNICACAO;
    if (data_hora == NULL)
        return PARAMETROS_INVALIDOS;
    strftime(agora, sizeof agora, "%d/%m/%Y %H:%M:%S", localtime(&t));
    salvar_config("hora", *data_hora ? data_hora : agora);
    return OK;
}

int KP1510_ConfigurarEmpregador(char *ip, char *chave, char *porta, char *razao_social, char *identificador,
                                char *numero_identificador, char *cei, char *endereco)
{
    char linha[LINHA];
    if (conectar(chave) != OK)
        return FALHA_COMUNICACAO;
    if (razao_social == NULL || identificador == NULL || numero_identificador == NULL || cei == NULL || endereco == NULL)
        return PARAMETROS_INVALIDOS;
    remover("empregador.txt", "");
    snprintf(linha, LINHA, "%s|%s|%s|%s|%s", razao_social, identificador, numero_identificador, cei, endereco);
    anexar("empregador.txt", linha);
    return OK;
}

static int gravar_empregado(char *chave, char *nome, char *senha, char *cartao, char *pis, char *cpf,
                            char *tipo, int deve_existir)
{
    char prefixo[LINHA], linha[LINHA];
    if (conectar(chave) != OK)
        return FALHA_COMUNICACAO;
    if (pis == NULL || *pis == '\0' || nome == NULL)
        return PARAMETROS_INVALIDOS;
    snprintf(prefixo, LINHA, "%s|", pis);
    if (existe("empregados.txt", prefixo) != deve_existir)
        return FALHA_EXECUTAR_COMANDO;
    remover("empregados.txt", prefixo);
    snprintf(linha, LINHA, "%s|%s|%s|%s|%s|%s", pis, nome, senha, cartao, cpf, tipo);
    anexar("empregados.txt", linha);
    return OK;
}

int KP1510_CadastrarEmpregado(char *ip, char *chave, char *porta, char *nome, char *senha, char *cartao,
                              char *pis, char *cpf, char *tipo)
{
    return gravar_empregado(chave, nome, senha, cartao, pis, cpf, tipo, 0);
}

int KP1510_AlterarDadosEmpregado(char *ip, char *chave, char *porta, char *nome, char *senha, char *cartao,
                                 char *pis, char *cpf, char *tipo)
{
    return gravar_empregado(chave, nome, senha, cartao, pis, cpf, tipo, 1);
}

/* The employee's fingerprints go with him. */
int KP1510_ExcluirEmpregado(char *ip, char *chave, char *porta, char *pis)
{
    char prefixo[LINHA];
    if (conectar(chave) != OK)
        return FALHA_COMUNICACAO;
    if (pis == NULL || *pis == '\0')
        return PARAMETROS_INVALIDOS;
    snprintf(prefixo, LINHA, "%s|", pis);
    if (remover("empregados.txt", prefixo) == 0)
        return FALHA_EXECUTAR_COMANDO;
    remover("digitais.txt", prefixo);
    return OK;
}

/* Writes Funcionarios_<serial>.txt into the folder: one employee a line, the PIS first. */
int KP1510_ListarEmpregadosCadastrados(char *ip, char *chave, char *porta, char *pasta)
{
    char arquivo[LINHA], linha[LINHA];
    FILE *f, *saida;
    if (conectar(chave) != OK)
        return FALHA_COMUNICACAO;
    if (pasta == NULL || (saida = abrir_listagem(pasta, "Funcionarios")) == NULL)
        return PARAMETROS_INVALIDOS;
    caminho(arquivo, "empregados.txt");
    if ((f = fopen(arquivo, "r")) != NULL) {
        while (fgets(linha, LINHA, f))
            fputs(linha, saida);
        fclose(f);
    }
    fclose(saida);
    return OK;
}

int KP1510_CadastrarDigitaisEmpregado(char *ip, char *chave, char *porta, char *pis, int dedo, char *template)
{
    char prefixo[LINHA], linha[LINHA];
    if (conectar(chave) != OK)
        return FALHA_COMUNICACAO;
    if (pis == NULL || template == NULL || *template == '\0' || dedo < 0 || dedo > 9)
        return PARAMETROS_INVALIDOS;
    snprintf(prefixo, LINHA, "%s|", pis);
    if (!existe("empregados.txt", prefixo))
        return FALHA_EXECUTAR_COMANDO;
    snprintf(prefixo, LINHA, "%s|%d|", pis, dedo);
    remover("digitais.txt", prefixo);
    snprintf(linha, LINHA, "%s|%d|%s", pis, dedo, template);
    anexar("digitais.txt", linha);
    return OK;
}

int KP1510_ExcluirDigitaisEmpregado(char *ip, char *chave, char *porta, char *pis)
{
    char prefixo[LINHA];
    if (conectar(chave) != OK)
        return FALHA_COMUNICACAO;
    if (pis == NULL || *pis == '\0')
        return PARAMETROS_INVALIDOS;
    snprintf(prefixo, LINHA, "%s|", pis);
    if (!existe("empregados.txt", prefixo))
        return FALHA_EXECUTAR_COMANDO;
    remover("digitais.txt", prefixo);
    return OK;
}

/* Writes Digitais_<serial>.txt: PIS:finger in two digits:template, one template a line. */
int KP1510_ListarTodasDigitaisCadastradas(char *ip, char *chave, char *porta, char *pasta)
{
    char arquivo[LINHA], linha[LINHA], *pis, *dedo, *template;
    FILE *f, *saida;
    if (conectar(chave) != OK)
        return FALHA_COMUNICACAO;
    if (pasta == NULL || (saida = abrir_listagem(pasta, "Digitais")) == NULL)
        return PARAMETROS_INVALIDOS;
    caminho(arquivo, "digitais.txt");
    if ((f = fopen(arquivo, "r")) != NULL) {
        while (fgets(linha, LINHA, f)) {
            limpar_fim(linha);
            if ((pis = strtok(linha, "|")) && (dedo = strtok(NULL, "|")) && (template = strtok(NULL, "")))
                fprintf(saida, "%s:%02d:%s\n", pis, atoi(dedo), template);
        }
        fclose(f);
    }
    fclose(saida);
    return OK;
}

/* Writes REG3_<serial>.txt with the records from the NSR asked on: NSR|3|ddMMyyyy|HHmm|PIS. */
int KP1510_ExportaAFDRegistro3(char *ip, char *chave, char *porta, int nsr, char *pasta)
{
    char arquivo[LINHA], linha[LINHA], *numero, *data, *hora, *pis;
    FILE *f, *saida;
    if (conectar(chave) != OK)
        return FALHA_COMUNICACAO;
    if (pasta == NULL || nsr < 1 || (saida = abrir_listagem(pasta, "REG3")) == NULL)
        return PARAMETROS_INVALIDOS;
    caminho(arquivo, "marcacoes.txt");
    if ((f = fopen(arquivo, "r")) != NULL) {
        while (fgets(linha, LINHA, f)) {
            limpar_fim(linha);
            if ((numero = strtok(linha, "|")) && (data = strtok(NULL, "|")) && (hora = strtok(NULL, "|")) &&
                (pis = strtok(NULL, "|")) && atoi(numero) >= nsr)
                fprintf(saida, "%09d|3|%s|%s|%s\n", atoi(numero), data, hora, pis);
        }
        fclose(f);
    }
    fclose(saida);
    return OK;
}
