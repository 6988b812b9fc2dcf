/* Stand-in for the Windows DNS API (dnsapi.dll), built to libdnsapi.so beside SmartMail.exe.
 * DnsQuery_W answers MX queries through the system resolver (or the DNS server named by the
 * SMARTMAIL_DNS_SERVER environment variable, an IPv4 address of this machine) and returns a
 * list of records in the layout of MailSenderClass.MXRecord; DnsRecordListFree frees it.
 * Names are returned as UTF-8, which is how Mono reads PtrToStringAuto here. */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <netinet/in.h>
#include <arpa/inet.h>
#include <arpa/nameser.h>
#include <resolv.h>

typedef struct MXRecord {
    struct MXRecord *pNext;
    char *pName;
    int16_t wType;
    int16_t wDataLength;
    int32_t flags;
    int32_t dwTtl;
    int32_t dwReserved;
    char *pNameExchange;
    int16_t wPreference;
    int16_t Pad;
} MXRecord;

#define DNS_TYPE_MX 15
#define DNS_ERROR_RCODE_NAME_ERROR 9003
#define DNS_INFO_NO_RECORDS 9501

int DnsQuery_W(const uint16_t *name, int16_t type, int32_t options, void *servers, MXRecord **results, void *reserved)
{
    char host[NS_MAXDNAME];
    size_t i;
    unsigned char answer[NS_PACKETSZ * 4];
    ns_msg msg;
    MXRecord *first = NULL, **last = &first;
    const char *server = getenv("SMARTMAIL_DNS_SERVER");
    (void)options; (void)servers; (void)reserved;

    *results = NULL;
    if (type != DNS_TYPE_MX) return DNS_INFO_NO_RECORDS;
    /* Mono on Linux hands the name over as UTF-8 although it is declared Unicode; UTF-16 is taken too. */
    const unsigned char *bytes = (const unsigned char *)name;
    int wide = bytes[0] && !bytes[1];
    for (i = 0; (wide ? name[i] : bytes[i]) && i < sizeof host - 1; i++) host[i] = wide ? (char)name[i] : (char)bytes[i];
    host[i] = 0;

    res_init();
    if (server && *server) {
        _res.nscount = 1;
        _res.nsaddr_list[0].sin_family = AF_INET;
        _res.nsaddr_list[0].sin_port = htons(53);
        inet_pton(AF_INET, server, &_res.nsaddr_list[0].sin_addr);
    }
    int len = res_query(host, ns_c_in, ns_t_mx, answer, sizeof answer);
    if (len < 0 || ns_initparse(answer, len, &msg) < 0) return DNS_ERROR_RCODE_NAME_ERROR;

    for (i = 0; i < (size_t)ns_msg_count(msg, ns_s_an); i++) {
        ns_rr rr;
        char exchange[NS_MAXDNAME];
        if (ns_parserr(&msg, ns_s_an, (int)i, &rr) < 0 || ns_rr_type(rr) != ns_t_mx) continue;
        if (dn_expand(ns_msg_base(msg), ns_msg_end(msg), ns_rr_rdata(rr) + 2, exchange, sizeof exchange) < 0) continue;
        MXRecord *rec = calloc(1, sizeof *rec);
        rec->pName = strdup(ns_rr_name(rr));
        rec->wType = DNS_TYPE_MX;
        rec->wDataLength = (int16_t)ns_rr_rdlen(rr);
        rec->dwTtl = (int32_t)ns_rr_ttl(rr);
        rec->pNameExchange = strdup(exchange);
        rec->wPreference = (int16_t)ns_get16(ns_rr_rdata(rr));
        *last = rec;
        last = &rec->pNext;
    }
    *results = first;
    return first ? 0 : DNS_INFO_NO_RECORDS;
}

void DnsRecordListFree(MXRecord *list, int freeType)
{
    (void)freeType;
    while (list) {
        MXRecord *next = list->pNext;
        free(list->pName);
        free(list->pNameExchange);
        free(list);
        list = next;
    }
}
